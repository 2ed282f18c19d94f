Module modFriendCrawling

  Public Const MYSPACE As Short = 1
  Public Const FACEBOOK As Short = 2
  Public igTypeOfFriendSite As Integer
  Public Const FRIEND_FILE As Short = 202
  Public swgFriendFile As System.IO.StreamWriter
  Public swgCommentFile As System.IO.StreamWriter
  Public swgErrorLog As System.IO.StreamWriter
  Private Done As Integer

  Public Sub ExtractKeyInfoFromMySpaceProfilePage(ByRef sHTML As String, ByRef sURL As String, ByVal bPrintComments As Boolean)
    ' The output files are created on the first call of a run only; CloseFriendFiles sets Done back
    ' to 0. If the friend file fails to open, Done stays 0 and the next call tries again.

    If Done = 0 Then
      Try
        ' False overwrites any file left by an earlier run.
        swgFriendFile = New System.IO.StreamWriter(sgRootSavePath & "friend_data.txt", False)
        ' The column order must match the row built in ExtractKeyInfoFromMySpacePage, which has 19
        ' tab-separated fields.
        swgFriendFile.WriteLine("Friends" & vbTab & "Age" & vbTab & "SiteType" & vbTab & "Gender" & vbTab & "Privacy" & vbTab & "Ethnicity" & vbTab & "Country" & vbTab & "HomeTown" & vbTab & "MaritalStatus" & vbTab & "Religion" & vbTab & "Children" & vbTab & "SexualOrientation" & vbTab & "HereFor" & vbTab & "BodyType" & vbTab & "Occupation" & vbTab & "LastLogin" & vbTab & "Comments" & vbTab & "Error" & vbTab & "sURL")
        swgErrorLog = New System.IO.StreamWriter(sgRootSavePath & "errorlog.txt", False)
        Done = 1
      Catch e As Exception
        MsgBox("Can't open file " & sgRootSavePath & "friend_data.txt" & vbCrLf & e.Message)
        Exit Sub
      End Try
      ' Whether a comment file exists is fixed by the run's first call's bPrintComments. Later
      ' calls of the run never open it.
      If bPrintComments = True Then
        Try
          swgCommentFile = New System.IO.StreamWriter(sgRootSavePath & "comment_data.txt", False)
          swgCommentFile.WriteLine("CommentPage" & vbTab & "CommenterURL" & vbTab & "CommenterName" & vbTab & "CommentDate" & vbTab & "Comment")
        Catch e As Exception
          MsgBox("Can't open file " & sgRootSavePath & "comment_data.txt" & vbCrLf & e.Message)
          ' Done is already 1 here, so a comment file that failed to open is not retried.
          Exit Sub
        End Try
      End If

    End If

    ' Only URLs containing myspace.com are parsed. Any other URL shows one message box per run,
    ' after which such URLs are skipped silently.
    If InStr(LCase(sURL), "myspace.com") > 0 Then   'These are MySpace pages
      ExtractKeyInfoFromMySpacePage(sHTML, sURL, swgFriendFile, swgCommentFile, bPrintComments)
    Else
      Static ErrorMsgPrinted As Integer
      If ErrorMsgPrinted = 0 Then
        MsgBox("Error! Unknown url: " & sURL)
        ErrorMsgPrinted = -1
      End If
    End If

  End Sub

  ''' <summary>
  ''' Each writer may be Nothing, for example the comment file when comments were not requested.
  ''' Resume Next lets the remaining files still close.
  ''' </summary>
  Public Sub CloseFriendFiles()
    'Program to close files used for friend crawling
    On Error Resume Next
    swgFriendFile.Close()
    swgErrorLog.Close()
    swgCommentFile.Close()
    Done = 0
  End Sub


  Public Sub ExtractKeyInfoFromMySpacePage(ByRef sHTML As String, ByRef sURL As String, ByRef swFriendFile As System.IO.StreamWriter, ByRef swCommentFile As System.IO.StreamWriter, ByVal bPrintComments As Boolean)
    Dim iNumberOfComments As Integer 'Number of comments
    Dim iAge As Integer
    Dim iFriends As Integer
    Dim sBodyType As String 'BodyType
    Dim sEthnicity As String 'Ethnicity
    Dim sSiteType As String 'Site Type. E.g. music
    Dim sLastLogin As String
    Dim sMainProfileTable As String 'This holds the main profile data table
    Dim sCountry, sChildren, sMaritalStatus As String 'These are all sections on the profile 
    Dim sReligion, sOrientation, sHometown, sHereFor, sOccupation As String 'These are all sections on the profile 
    Dim sTempLine As String 'For making friends data file
    Dim sTempString As String 'General utility string
    Dim sGender, sError As String
    Dim sPrivacy As String
    Dim iStartpos, iEndPos As Integer

    ' -1 marks a value not found and is written to the data file as is.
    iAge = -1
    iNumberOfComments = -1
    iFriends = -1

    If bPrintComments = True Then
      'Extract comments
      iNumberOfComments = i_ExtractCommentsFromMySpaceProfilePage(sHTML, sURL, swCommentFile)
    Else
      ' -1 in the Comments column means comments were not collected for this page.
      iNumberOfComments = -1
    End If

    'Get number of friends
    iStartpos = InStr(sHTML, "</span> friend") - 1
    ' This points at the last character before "</span> friend". For example, with ">57</span>
    ' friends" and ">" at 100, iStartpos is 102, iEndPos is 101, and the two characters "57" are
    ' read.
    If iStartpos > 0 Then
      iEndPos = InStrRev(sHTML, ">", iStartpos) + 1
      ' Text of 14 or more characters between ">" and the marker is not treated as a count.
      If iEndPos > 1 And iStartpos - iEndPos < 14 Then
        'Got a start and finish position
        sTempString = Mid(sHTML, iEndPos, iStartpos - iEndPos + 1)
        iFriends = Val(sTempString)
      End If
    End If

    'Get privact. Need to check "This profile is set to private"
    'first because this text appears on several other pages by MySpace 
    'standards, including TOM-space (music on MySpace) pages.
    If InStr(sHTML, "This profile is set to private") > 0 Then
      sPrivacy = "Private"
    Else
      sPrivacy = "Public"
    End If


    'Find SiteType. Normal is the main MySpace classic. 
    sSiteType = "Normal"
    ' The music marker takes precedence. If both film and comedy markers appear, Comedy wins
    ' because it is tested last.
    If InStr(sHTML, "musicnav") > 0 Then
      sSiteType = "Music"
    Else
      If InStr(sHTML, "film_logo.gif") > 0 Then
        sSiteType = "Film"
      End If
      If InStr(sHTML, "mscomedy.gif") > 0 Then
        sSiteType = "Comedy"
      End If
    End If


    sError = "NoError"
    ' iAge is always -1 here, since it is only read later. So this test depends on the friend
    ' count alone.
    If iAge = -1 And iFriends = -1 Then
      'Doesn't look like a proper page

      If InStr(sHTML, "</html>") < 1 Or InStr(sHTML, "Invalid Friend ID") > 0 _
       Or InStr(sHTML, "Invalid User") > 0 Or InStr(sHTML, "<title>Object moved</title>") > 0 _
       Or InStr(sHTML, "<title>Document Moved</title>") > 0 Then
        'Bad web page
        sError = "Error"
      End If
      If InStr(sHTML, "unexpected error has occurred") > 0 Then
        'Bad web page
        sError = "Error"
      End If
    End If

    ' For an error page the detail strings stay Nothing and are written as empty fields, but the
    ' row is still written.
    If sError = "NoError" Then
      'Get main profile table arrives divided into the friend's details section, 
      'interests section etc (HTML table elements) amongst other things
      sMainProfileTable = s_GetMainProfileTable(sHTML, sSiteType)

      'Get Gender
      If InStr(sMainProfileTable, "Female") > 0 Then
        sGender = "Female"
      ElseIf InStr(sMainProfileTable, "Male") > 0 Then
        sGender = "Male"
      Else
        sGender = "Unknown"
      End If

      'Get age
      iStartpos = InStr(sMainProfileTable, " years old") - 1
      ' The age is the text between the preceding ">" and " years old", trimmed before Val reads
      ' it.
      If iStartpos > 0 Then
        iEndPos = InStrRev(sMainProfileTable, ">", iStartpos) + 1
        If iEndPos > 1 Then
          'Got a start and finish position
          sTempString = Mid(sMainProfileTable, iEndPos, iStartpos - iEndPos + 1)
          StripLeadingAndTrailingWhitespace(sTempString)
          iAge = Val(sTempString)
        End If
      End If

      'Get all the elements that vary in location
      sCountry = s_GetCountryFromPage(sMainProfileTable)
      sLastLogin = s_GetLastLoginFromPage(sMainProfileTable)
      sEthnicity = s_ExtractInfoFromTagContainingText(sHTML, "ProfileEthnicity:")

      sHometown = s_ExtractInfoFromTagContainingText(sHTML, "ProfileHometown:")

      sMaritalStatus = s_ExtractInfoFromTagContainingText(sHTML, "ProfileStatus:")

      sReligion = s_ExtractInfoFromTagContainingText(sHTML, "ProfileReligion:")

      sChildren = s_ExtractInfoFromTagContainingText(sHTML, "ProfileChildren:")

      sOrientation = s_ExtractInfoFromTagContainingText(sHTML, "ProfileOrientation:")

      sHereFor = s_ExtractInfoFromTagContainingText(sHTML, "ProfileHere")

      sBodyType = s_ExtractInfoFromTagContainingText(sHTML, "ProfileBody")

      sOccupation = s_ExtractInfoFromTagContainingText(sHTML, "ProfileOccupation")

    End If

    'Write to datafile. In Excel format with tabs between values.
    'sType: music or MySpace social network
    'sPrivact: whether profile faces public or private
    sTempLine = Format(iFriends) & vbTab & Format(iAge) & vbTab & sSiteType & vbTab & sGender & vbTab & _
     sPrivacy & vbTab & sEthnicity & vbTab & sCountry & vbTab & sHometown & vbTab & sMaritalStatus & vbTab & _
     sReligion & vbTab & sChildren & vbTab & sOrientation & vbTab & sHereFor & vbTab & sBodyType & vbTab & sOccupation & vbTab & sLastLogin & vbTab & Format(iNumberOfComments) & vbTab & sError & vbTab & sURL
    swFriendFile.WriteLine(sTempLine)

  End Sub

  Public Function i_ExtractCommentsFromMySpaceProfilePage(ByRef sMySpaceProfileHTML As String, ByRef sURL As String, ByRef swCommentList As System.IO.StreamWriter) As Integer
    Dim iCharPos As Integer
    Dim sComment As String
    Dim sCommenterName As String
    Dim iNumberOfComments As Integer
    Dim iTotalNumberOfComments As Integer
    Dim sCommenterURL As String
    Dim iCount As Integer
    Dim sLastComment As String
    Dim sCommentDate As String

    'Find number of comments
    iNumberOfComments = i_GetNumberOfCommentsInTable(sMySpaceProfileHTML, iCharPos)
    ' This call overwrites iCharPos. The comment table search below starts from the position it
    ' leaves, and 0 means its markers were missing.
    iTotalNumberOfComments = i_GetTotalNumberOfComments(sMySpaceProfileHTML, iCharPos)

    If iNumberOfComments = 0 Or iCharPos < 1 Then
      Return 0
    End If

    'Find start of comment table. 
    iCharPos = InStr(iCharPos + 16, sMySpaceProfileHTML, "<table ")

    If iCharPos < 1 Then
      'Bad HTML?
      Return 0
    End If

    'Start reading comments
    Do While iCharPos > 0
      iCount = iCount + 1

      'Get comment
      GetCommentInfo(sMySpaceProfileHTML, iCharPos, sComment, sCommenterName, sCommenterURL, sCommentDate)

      ' Blank comments and a comment identical to the one just before it are not written. A row
      ' whose parse stopped early has an empty sComment.
      If iCharPos > 0 And sComment <> "" And sComment <> " " And _
       sComment <> sLastComment Then
        'Got a comment
        'Print User file
        swCommentList.WriteLine(sURL & vbTab & sCommenterURL & vbTab & sCommenterName & vbTab & sCommentDate & vbTab & sComment)
      End If

      sLastComment = sComment
    Loop

    ' iCount includes the final pass that found no row, so iCount - 1 is the number of rows read.
    If iCount - 1 <> iNumberOfComments Then
      'There have been errors in this processing - 
      'check "Should have been" in error log file
      swgErrorLog.WriteLine("should have been" & Str(iNumberOfComments) & " comments but were" & Str(iCount - 1) & " in " & sURL)
    End If

    ' This returns the total stated in the page header, not the number of lines written.
    Return iTotalNumberOfComments

  End Function

  Private Sub GetCommentInfo(ByRef sMySpaceProfileHTML As String, ByRef iCharPos As Integer, ByRef sComment As String, ByRef sCommenterName As String, ByRef sCommenterURL As String, ByRef sCommentDate As String)
    Dim iPos As Integer

    'On entering, iCharPos will hold a position in the HTML string
    'at the start of the comment for the commenter table

    sComment = ""
    sCommenterName = ""
    sCommenterURL = ""
    sCommentDate = ""

    ' Exits after a failed InStr leave iCharPos at 0. Exits after a failed end-marker search leave
    ' it positive, and the caller searches on from there.
    iCharPos = InStr(iCharPos, sMySpaceProfileHTML, "<tr>")

    If iCharPos < 1 Then
      'Not a valid table
      Exit Sub
    End If

    'Get Commenter URL and name
    iCharPos = InStr(iCharPos, sMySpaceProfileHTML, "<td")
    If iCharPos < 1 Then
      Exit Sub
    End If

    iCharPos = InStr(iCharPos, sMySpaceProfileHTML, "<a href=" & Chr(34))
    If iCharPos < 1 Then
      Exit Sub
    End If
    ' Skips the 9 characters of <a href=" to reach the URL.
    iCharPos = iCharPos + 9
    iPos = InStr(iCharPos, sMySpaceProfileHTML, Chr(34) & ">")
    If iPos < 1 Then
      Exit Sub
    End If
    sCommenterURL = Mid(sMySpaceProfileHTML, iCharPos, iPos - iCharPos)
    iCharPos = iPos + 2

    iPos = InStr(iCharPos, sMySpaceProfileHTML, "</a>")
    If iPos < 1 Then
      Exit Sub
    End If
    'Get commenter name
    sCommenterName = Mid(sMySpaceProfileHTML, iCharPos, iPos - iCharPos)
    iCharPos = iPos + 2


    'Get comment date
    iCharPos = InStr(iCharPos, sMySpaceProfileHTML, "<td")
    If iCharPos < 1 Then
      Exit Sub
    End If

    iCharPos = InStr(iCharPos, sMySpaceProfileHTML, "<span class=")
    If iCharPos < 1 Then
      Exit Sub
    End If
    ' Moves to the ">" that closes the span's opening tag.
    iCharPos = InStr(iCharPos + 10, sMySpaceProfileHTML, ">")
    If iCharPos < 1 Then
      Exit Sub
    End If

    iCharPos = iCharPos + 1
    iPos = InStr(iCharPos, sMySpaceProfileHTML, "</span>")
    If iPos < 1 Then Exit Sub
    sCommentDate = Mid(sMySpaceProfileHTML, iCharPos, iPos - iCharPos)
    ' Skips the 7 characters of "</span>". The comment text runs from here to the next "</td>".
    iCharPos = iPos + 7

    iPos = InStr(iCharPos, sMySpaceProfileHTML, "</td>")
    If iPos < 1 Then Exit Sub
    'Get comment
    sComment = Mid(sMySpaceProfileHTML, iCharPos, iPos - iCharPos)
    iCharPos = iPos + 2
    iCharPos = InStr(iCharPos, sMySpaceProfileHTML, "</tr>")
    If iCharPos < 1 Then Exit Sub
    iCharPos = iCharPos + 4
    ' Tags are removed only from the extracted pieces, so iCharPos into the page stays valid.
    sCommenterName = WebDownload.s_HTMLWithoutTags(sCommenterName)
    sComment = WebDownload.s_HTMLWithoutTags(sComment)
    sCommentDate = WebDownload.s_HTMLWithoutTags(sCommentDate)

  End Sub

  Private Function i_GetNumberOfCommentsInTable(ByRef sMySpaceProfileHTML As String, ByRef iCharpos As Integer) As Integer
    ' The marker is 32 characters long, so +32 is the first digit. Up to 4 characters are read,
    ' and Val stops at the first non-digit, e.g. "2</s" gives 2.
    iCharpos = InStr(iCharpos + 16, sMySpaceProfileHTML, "Displaying<span class=" & Chr(34) & "redtext" & Chr(34) & ">")
    If iCharpos < 1 Then
      'Not valid MySpace HTML?
      Return 0
    Else
      iCharpos = iCharpos + 32
      Return Val(Mid(sMySpaceProfileHTML, iCharpos, 4))
    End If
    '<td colspan="4" class="sectionmaincomm">Displaying<span class="redtext">
    '2</span>of2comments</td>

  End Function


  Private Function i_GetTotalNumberOfComments(ByRef sMySpaceProfileHTML As String, ByRef iCharpos As Integer) As Integer
    ' This searches on from the "Displaying" count found before it.
    iCharpos = InStr(iCharpos + 1, sMySpaceProfileHTML, "of<")
    If iCharpos < 1 Then
      'Not valid MySpace HTML?
      Return 0
    End If
    iCharpos = InStr(iCharpos + 3, sMySpaceProfileHTML, ">")
    If iCharpos < 1 Then
      'Bad html
      Return 0
    End If
    iCharpos = iCharpos + 1
    Dim iEndCharPos As Integer
    iEndCharPos = InStr(iCharpos + 3, sMySpaceProfileHTML, "<")
    If iEndCharPos < 1 Then
      'Bad html
      Return 0
    End If
    ' Val reads only leading digits, so tag text picked up after a short number is ignored.
    Return Val(Mid(sMySpaceProfileHTML, iCharpos, iEndCharPos - iCharpos))

    'NOTE: TOTAL number of comments not the number actually shown on the page
    '<td colspan="4" class="sectionmaincomm">Displaying<span class="redtext">
    '2</span>of2comments</td>
  End Function


  ''' <summary>
  ''' Returns the text from the start marker up to, not including, the contact table, or the whole
  ''' page when either marker is missing.
  ''' </summary>
  Private Function s_GetMainProfileTable(ByRef sHTML As String, ByRef sSiteType As String) As String
    'Gets the main profile table used by MySpace. It varies in content according
    'to what sort of profile it is (e.g., Music, classic).
    Dim iEndPos As Integer 'Contains position of end of table
    Dim iStartPos As Integer 'Contains position of start of table
    Dim iEndSearchPos As Integer
    Select Case sSiteType
      Case "Normal", "Film", "Comedy"
        iStartPos = InStr(sHTML, "<table id=" & Chr(34) & "Table2" & Chr(34))
        If iStartPos > 0 Then
          iEndSearchPos = iStartPos + 7
          iEndPos = InStr(iEndSearchPos, sHTML, "<table class=" & Chr(34) & "contactTable" & Chr(34))
          If iEndPos > 0 Then
            Return Mid(sHTML, iStartPos, iEndPos - iStartPos)
          End If
        End If
      Case "Music"
        iStartPos = InStr(sHTML, "<a id=" & Chr(34) & "ctl00_Main_ctl00_UserBasicInformation1_hlDefaultImage" & Chr(34))
        If iStartPos > 0 Then
          iEndSearchPos = iStartPos + 7
          iEndPos = InStr(iEndSearchPos, sHTML, "<table class=" & Chr(34) & "contactTable" & Chr(34))
          If iEndPos > 0 Then
            Return Mid(sHTML, iStartPos, iEndPos - iStartPos)
          End If
        End If
      Case Else
        ' Only reached with a site type other than the four set in ExtractKeyInfoFromMySpacePage.
        MsgBox("Program error! Got to Case Else in s_GetMainProfileTable")
    End Select
    Return sHTML

  End Function

  Private Function s_GetLastLoginFromPage(ByRef sMainProfileTable As String) As String
    'Loads last login from main member page. Used when Friend site is MySpace

    Dim iStartpos As Integer
    Dim iEndPos As Integer
    Dim sTempLine As String

    'Last Login: 9/14/2007</span>
    iEndPos = InStr(sMainProfileTable, "lastLogin") + 12
    ' InStr gives 0 when "lastLogin" is absent, making iEndPos 12, so this test detects absence.
    If iEndPos > 20 Then
      iEndPos = InStr(iEndPos, sMainProfileTable, ">") + 1
      ' A missing ">" gives 0 + 1 = 1, so this is always true. The iEndPos > 1 test below catches
      ' that case.
      If iEndPos > 0 Then
        iStartpos = InStr(iEndPos, sMainProfileTable, "<") - 1
        If iEndPos > 1 And iStartpos > 0 Then
          sTempLine = Mid(sMainProfileTable, iEndPos, iStartpos - iEndPos + 1)
          If InStr(sTempLine, "&nbsp;") > 0 Then
            sTempLine = Replace(sTempLine, "&nbsp;", "")
          End If
          If InStr(sTempLine, "nbsp;") > 0 Then
            sTempLine = Replace(sTempLine, "nbsp;", "")
          End If
          StripLeadingAndTrailingWhitespace(sTempLine)
          StripTabAndCR(sTempLine)
          'Found new layout
        End If
      End If
    End If
    ' The classic layout is parsed only when the first form gave nothing.
    If sTempLine <> "" Then
      Return sTempLine
    End If

    'Found a more classic layout
    'Last Login:</span><span class="date">05/01/2006</span></p>

    iEndPos = InStr(sMainProfileTable, "Last Login:") + 11
    If iEndPos > 20 Then
      ' Tags between the label and the date, as in the layout above, are skipped.
      Do While iEndPos > 1 And Mid(sMainProfileTable, iEndPos, 1) = "<"
        iEndPos = InStr(iEndPos, sMainProfileTable, ">") + 1
      Loop
      iStartpos = InStr(iEndPos, sMainProfileTable, "<") - 1
      If iEndPos > 1 And iStartpos > 0 Then
        sTempLine = Mid(sMainProfileTable, iEndPos, iStartpos - iEndPos + 1)
        If InStr(sTempLine, "&nbsp;") > 0 Then
          sTempLine = Replace(sTempLine, "&nbsp;", "")
        End If
        If InStr(sTempLine, "nbsp;") > 0 Then
          sTempLine = Replace(sTempLine, "nbsp;", "")
        End If
        StripLeadingAndTrailingWhitespace(sTempLine)
        StripTabAndCR(sTempLine)
      End If
    End If
    If sTempLine = "" Then
      Return "Unknown"
    End If
    Return sTempLine

  End Function


  ''' <summary>
  ''' The first country in this fixed order that appears anywhere in the text wins, even inside
  ''' unrelated wording.
  ''' </summary>
  Private Function s_GetCountryFromPage(ByRef sHTML As String) As String
    Dim bFound As Boolean

    bFound = InStr(sHTML, "United States") > 0
    If bFound Then
      Return "United States"
    End If

    bFound = InStr(sHTML, "United Kingdom") > 0
    If bFound Then
      Return "United Kingdom"
    End If

    bFound = InStr(sHTML, "Canada") > 0
    If bFound Then
      Return "Canada"
    End If

    bFound = InStr(sHTML, "Australia") > 0
    If bFound Then
      Return "Australia"
    End If

    bFound = InStr(sHTML, "Philippines") > 0
    If bFound Then
      Return "Philippines"
    End If

    bFound = InStr(sHTML, "Germany") > 0
    If bFound Then
      Return "Germany"
    End If

    bFound = InStr(sHTML, "China") > 0
    If bFound Then
      Return "China"
    End If

    bFound = InStr(sHTML, "Peru") > 0
    If bFound Then
      Return "Peru"
    End If

    bFound = InStr(sHTML, "South Africa") > 0
    If bFound Then
      Return "South Africa"
    End If

    bFound = InStr(sHTML, "Brazil") > 0
    If bFound Then
      Return "Brazil"
    End If

    bFound = InStr(sHTML, "Mexico") > 0
    If bFound Then
      Return "Mexico"
    End If

    bFound = InStr(sHTML, "Denmark") > 0
    If bFound Then
      Return "Denmark"
    End If

    bFound = InStr(sHTML, "Belgium") > 0
    If bFound Then
      Return "Belgium"
    End If

    bFound = InStr(sHTML, "Czech Republic") > 0
    If bFound Then
      Return "Czech Republic"
    End If

    Return "Unknown"

  End Function

  Private Sub ExtractKeyInfoFromFacebookPage(ByRef sHTML As String)


    'Extracts interesting info from Facebook search.
    'It expects a personal info page.

  End Sub


  Private Function s_ExtractInfoFromTagContainingText(ByRef sHTML As String, ByRef sTextInTag As String) As String

    'Pre call: sHTML is a MySpace HTML page as a string
    'sTextInTag is the text in the tag whose contents we want
    'Post call: If present in sHTML, s_ExtractInfoFromTagContainingText will 
    '    hold the text between the > after the tag identified by sTextInTag
    '    and the next <.
    'E.g. s_ExtractInfoFromTagContainingText("<tag1>Lovely weather</tag1>" _
    '    ,"tag1") is "Lovely weather"

    Dim iTagPos As Integer
    Dim sTemp As String
    Dim iEndPos As Integer

    iTagPos = InStr(sHTML, sTextInTag)
    If iTagPos > 0 Then
      ' For "<tag1>Lovely weather</tag1>", ">" is at 6, so iTagPos is 7. "<" is at 21, so iEndPos
      ' is 20 and 14 characters are taken.
      iTagPos = InStr(iTagPos + 1, sHTML, ">") + 1
      ' A missing ">" gives 0 + 1 = 1, which this rejects.
      If iTagPos > 2 Then
        iEndPos = InStr(iTagPos, sHTML, "<") - 1
        ' Values shorter than two characters, and empty ones, are reported as "Unknown".
        If iEndPos > iTagPos Then
          sTemp = Mid(sHTML, iTagPos, iEndPos - iTagPos + 1)

          StripLeadingAndTrailingWhitespace(sTemp)
          StripTabAndCR(sTemp)

          Return sTemp
        End If
      End If
    End If

    Return "Unknown"
  End Function

  ''' <summary>
  ''' Only space, tab, CR and LF are removed. An empty string is returned unchanged. Stripped = -1
  ''' is True and ends each loop.
  ''' </summary>
  Private Sub StripLeadingAndTrailingWhitespace(ByRef sText As String)
    'Strips leading whitespace from sText
    'Need to have exited html processing by now - 
    '   Strings like Rich & Kelly can be in.
    Dim Stripped As Integer 'Check to see if we have got rid of everything
    Dim sThisChar As String
    Do
      If Len(sText) = 0 Then
        Exit Sub
      End If
      sThisChar = Left(sText, 1)
      If sThisChar = " " OrElse sThisChar = vbTab OrElse sThisChar = vbCrLf OrElse _
       sThisChar = vbCr OrElse sThisChar = vbLf Then
        sText = Mid(sText, 2)
      Else
        Stripped = -1
      End If
    Loop Until Stripped

    'Strips trailing whitespace from sText
    'Need to have exited html processing by now - 
    '   Strings like Rich & Kelly can be in.
    Stripped = 0 'Check to see if we have got rid of everything
    Do
      If Len(sText) = 0 Then
        Exit Do
      End If
      sThisChar = Right(sText, 1)
      If sThisChar = " " OrElse sThisChar = vbTab OrElse sThisChar = vbCrLf OrElse _
       sThisChar = vbCr OrElse sThisChar = vbLf Then
        sText = Left(sText, Len(sText) - 1)
      Else
        Stripped = -1
      End If
    Loop Until Stripped
  End Sub

  ''' <summary>
  ''' Tabs and line breaks are deleted rather than replaced, which keeps values from splitting the
  ''' tab-separated rows. Words separated only by a line break are joined.
  ''' </summary>
  Private Sub StripTabAndCR(ByRef sText As String)
    'Strips from sText any tabs or carriage returns
    If InStr(sText, vbTab) > 0 Then
      sText = Replace(sText, vbTab, "")
    End If
    If InStr(sText, vbCr) > 0 Then
      sText = Replace(sText, vbCr, "")
    End If
    If InStr(sText, vbLf) > 0 Then
      sText = Replace(sText, vbLf, "")
    End If
  End Sub


End Module
