Option Explicit On
Imports System.IO
Imports VB = Microsoft.VisualBasic
Module modDomainOperations
   'creates a database of host names found in the index and
   'also the site that they placed in (we may have copies of the same site on different servers)
   'but within a server, all pages are copies as well

   Public Const MAX_DOMAINS As Short = 7000

   ''' <summary>
   ''' The arrays below are filled from index 1 up to this count, and index 0 is left unused.
   ''' </summary>
   Public igTotalNumberOfDomains As Integer
   Public sgDomainNameList() As String 'domain name list e.g. www.example.ac.uk - ID*3 + 0, 1 or 2 is the mirror site number
   Public sgDomainSiteName() As String 'name of the site e.g. Example University
   Public igDomainIDInSite() As Integer

   'thesis operational variables - pages in links for each vocabulary word so find words always linked-to (unlikely to be any use in a real engine)
   Public igVocabularyDomainFrequency() As Integer

   ''' <summary>
   ''' Reads igVocabularyTotal integers in order into slots 1 onward. igVocabularyTotal must already
   ''' be set, and slot 0 is never filled.
   ''' </summary>
   Public Sub LoadDomainVocabularyCounts(ByRef sSystemFolder As String)
      Dim FileNumber As Integer
      Dim iVocabularyNumber As Integer
      FileNumber = FreeFile()
      ReDim igVocabularyDomainFrequency(igVocabularyTotal)
      FileOpen(FileNumber, sSystemFolder & "Vocabulary Domain Count.bin", OpenMode.Binary, OpenAccess.Read, OpenShare.Default)
      For iVocabularyNumber = 1 To igVocabularyTotal
         FileGet(FileNumber, igVocabularyDomainFrequency(iVocabularyNumber))
      Next
      FileClose(FileNumber)
   End Sub

   Public Sub LoadDomainNamesForCyclist(ByRef sSystemFolder As String)
   Dim FileNumber As Integer, i As Integer
   Dim iFirstTab As Integer, iSecondTab As Integer
   Dim sInLine As String
      FileNumber = FreeFile()
      'get the total count
      igTotalNumberOfDomains = 0
      ' Builds the file synchronously by running the form's domain-model-only button handler, so
      ' the reads below find it in place.
      If File.Exists(sSystemFolder & "\Domain Names.txt") = False Then
         'if not there, create the domain names, nb. this is the domain model only startup method
         MsgBox("Please wait whilt this information is compiled: Another screen will temporarily appear while you are waiting.")
         frmMakeFullSiteIndex.DefInstance.Show()
         frmMakeFullSiteIndex.DefInstance.cmdMakeDomainModelOnly_Click(frmMakeFullSiteIndex.DefInstance.cmdMakeDomainModelOnly, New System.EventArgs)
         frmMakeFullSiteIndex.DefInstance.Close()
      End If

      ' The first pass only counts lines, so the arrays can be sized exactly before the second
      ' pass fills them.
      FileOpen(FileNumber, sSystemFolder & "\Domain Names.txt", OpenMode.Input)
      Do While EOF(FileNumber) = False
         sInLine = LineInput(FileNumber)
         igTotalNumberOfDomains = igTotalNumberOfDomains + 1
      Loop
      FileClose(FileNumber)

      'set up the arrays
      ReDim sgDomainNameList(igTotalNumberOfDomains)
      ReDim sgDomainSiteName(igTotalNumberOfDomains)
      ReDim igDomainIDInSite(igTotalNumberOfDomains)

      'load the domain names
      igTotalNumberOfDomains = 0
      ' The count was reset to zero and is rebuilt here, so it ends equal to the number of lines
      ' and matches the array bounds.
      FileOpen(FileNumber, sSystemFolder & "\Domain Names.txt", OpenMode.Input)
      Do While EOF(FileNumber) = False
         sInLine = LineInput(FileNumber)
         iFirstTab = InStr(sInLine, vbTab)
         iSecondTab = InStr(iFirstTab + 1, sInLine, vbTab)
         igTotalNumberOfDomains = igTotalNumberOfDomains + 1
         sgDomainNameList(igTotalNumberOfDomains) = Left(sInLine, iFirstTab - 1)
         sgDomainSiteName(igTotalNumberOfDomains) = Mid(sInLine, iFirstTab + 1, iSecondTab - iFirstTab - 1)
         igDomainIDInSite(igTotalNumberOfDomains) = CInt(Mid(sInLine, iSecondTab + 1))
      Loop
      FileClose(FileNumber)
   End Sub

   ''' <summary>
   ''' File layout is three integers (occurrence count, page count, keyword index), then one word ID
   ''' and frequency pair per occurrence. Returns the third integer, and the page count is read only
   ''' to move past it.
   ''' </summary>
   Public Function i_LoadDomainWordFrequency(ByRef sFilename As String, ByRef iWordFreq() As Integer) As Integer
   'note iWordfreq array should be already allocated before this function is called
   Dim count As Integer, i As Integer, FileNumber As Integer
   Dim iWordID As Integer, TotalPages As Integer, TotalOccurrences As Integer, iIndexOfKeywordsInPage As Integer
      FileNumber = FreeFile()
      FileOpen(FileNumber, sFilename, OpenMode.Binary, OpenAccess.Read)
      FileGet(FileNumber, TotalOccurrences)
      FileGet(FileNumber, TotalPages)
      FileGet(FileNumber, iIndexOfKeywordsInPage)

      ' Cleared first so that words not listed in the file read as zero. Every word ID in the file
      ' must fall within the bounds of iWordFreq.
      For i = 1 To igVocabularyTotal
         iWordFreq(i) = 0
      Next
      For count = 1 To TotalOccurrences
         FileGet(FileNumber, iWordID)
         FileGet(FileNumber, iWordFreq(iWordID))
      Next
      FileClose(FileNumber)

      i_LoadDomainWordFrequency = iIndexOfKeywordsInPage
   End Function
   Public Function s_GetDomainNameFromURL(ByRef sURL As String) As String
      Dim iPos As Integer
      iPos = InStr(sURL, "//")
      If iPos > 0 Then
         s_GetDomainNameFromURL = Mid(sURL, iPos + 2)
      Else
         s_GetDomainNameFromURL = sURL
      End If
      'chop everything up to the domain name
      iPos = InStr(s_GetDomainNameFromURL, "/")
      If iPos > 0 Then
         s_GetDomainNameFromURL = Left(s_GetDomainNameFromURL, iPos - 1)
      End If

      ' "@" is stripped before ":" so that a colon in "user:password@" does not cut the host
      ' short.
      iPos = InStr(s_GetDomainNameFromURL, "@")
      If iPos > 0 Then
         s_GetDomainNameFromURL = Mid(s_GetDomainNameFromURL, iPos + 1)
      End If
      iPos = InStr(s_GetDomainNameFromURL, ":")
      If iPos > 0 Then
         s_GetDomainNameFromURL = Left(s_GetDomainNameFromURL, iPos - 1)
      End If
   End Function

   Public Function s_GetDomainNameAndPathFromURL(ByRef sURL As String) As String
      'new version of get domain name - also include path
      Dim iPos As Integer
      Dim iHostEnd As Integer
      iPos = InStr(sURL, "//")
      If iPos > 0 Then
         s_GetDomainNameAndPathFromURL = Mid(sURL, iPos + 2)
      Else
         s_GetDomainNameAndPathFromURL = sURL
      End If
      'chop everything up to the domain name
      iPos = InStr(s_GetDomainNameAndPathFromURL, "/")

      'new version - include path
      If iPos > 0 Then
         If iPos <> InStrRev(s_GetDomainNameAndPathFromURL, "/") Then
            'if not ".../" in the path, then add everything up to the last "/" to the path
            s_GetDomainNameAndPathFromURL = Left(s_GetDomainNameAndPathFromURL, InStrRev(s_GetDomainNameAndPathFromURL, "/"))
         Else
            'punt
            s_GetDomainNameAndPathFromURL = Left(s_GetDomainNameAndPathFromURL, iPos - 1)
         End If
      End If

      iHostEnd = InStr(s_GetDomainNameAndPathFromURL, "/")
      If iHostEnd = 0 Then iHostEnd = Len(s_GetDomainNameAndPathFromURL) + 1
      iPos = InStr(Left(s_GetDomainNameAndPathFromURL, iHostEnd - 1), "@")
      If iPos > 0 Then
         s_GetDomainNameAndPathFromURL = Mid(s_GetDomainNameAndPathFromURL, iPos + 1)
      End If
      ' A port is dropped only from a bare host; with a path it stays, as in the crawled links.
      iPos = InStr(s_GetDomainNameAndPathFromURL, ":")
      If iPos > 0 And InStr(s_GetDomainNameAndPathFromURL, "/") = 0 Then
         s_GetDomainNameAndPathFromURL = Left(s_GetDomainNameAndPathFromURL, iPos - 1)
      End If
   End Function
End Module
