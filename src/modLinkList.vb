''' <summary>
''' Keeps one directed link list in module-level state: string labels, parallel 1-based source and
''' target arrays of label indices, and optional per-link counts. The XML loaders scan lines
''' containing &lt;citingURL&gt; and &lt;link&gt; tags and normalise each URL. Each URL goes to trie
''' helpers whose returned position is used as the label index, and the arrays double in size as
''' they fill. A binary .ll file, with optional .counts.bin and .labels.txt companions, can be saved
''' and reloaded. Sorting and export to a tab-indented text format act on whatever list is current.
''' Every file routine uses file number 1, so one routine must close it before another opens it.
''' </summary>
Module modLinkList
   Public Const LINK_LIST As Short = 2
   ''' <summary>
   ''' AddXMLFileToLinkList reads this flag as follows: 0 keeps the whole URL, 1 drops the anchor, 2
   ''' applies DirectoryADM and 3 applies DomainADM.
   ''' </summary>
   Public Const ADM_WHOLE As Short = 0

   ''' <summary>
   ''' Labels are 1-based and element 0 is unused. A label's index is the number stored in
   ''' igLinkListSource and igLinkListTarget, and igLinkListMaxLabelsCount is the allocated upper
   ''' bound.
   ''' </summary>
   Public sgLinkListLabels() As String
   Public igLinkListLabelCount As Integer
   Public igLinkListMaxLabelsCount As Integer
   ''' <summary>
   ''' Trie pointer arrays for the labels. Only the XML loaders allocate them, with the same bound
   ''' as sgLinkListLabels, and they grow together with it.
   ''' </summary>
   Public igLinkListLabelsLessPtr() As Integer
   Public igLinkListLabelsMorePtr() As Integer
   Public igLinkListLabelsTrieExists As Integer

   ''' <summary>
   ''' Link i runs from label igLinkListSource(i) to label igLinkListTarget(i), for i from 1 to
   ''' igLinkListLinkCount.
   ''' </summary>
   Public igLinkListSource() As Integer
   Public igLinkListTarget() As Integer
   ''' <summary>
   ''' Holds one count per link, aligned with the pairs. It is valid only while igLinkListCountsUsed
   ''' is nonzero, and the sort and the doubling code move and grow it together with the pairs.
   ''' </summary>
   Public igLinkListCount() As Integer
   ''' <summary>
   ''' Trie pointers for the pairs. The XML loaders allocate them and the binary loader erases them.
   ''' </summary>
   Public igLinkListLinksLeftPtr() As Integer
   Public igLinkListLinksRightPtr() As Integer
   Public igLinkListLinksTrieExists As Integer
   Public igLinkListCountsUsed As Integer
   Public igLinkListLinkCount As Integer
   Public igLinkListMaxLinksCount As Integer
   ''' <summary>
   ''' Used as the base of saved file names. A non-empty value also makes the XML loaders ask before
   ''' replacing the current list.
   ''' </summary>
   Public sgLinkListName As String
   Public bgLinkListIsSorted As Boolean

   ''' <summary>
   ''' Returns the module to an empty list. Clearing sgLinkListName lets the next XML load run
   ''' without the abort prompt.
   ''' </summary>
   Sub EraseCurrentLinkList()

      sgLinkListLabels = Nothing
      igLinkListLabelCount = 0
      igLinkListMaxLabelsCount = 0
      If igLinkListCountsUsed Then
         igLinkListCountsUsed = 0
         igLinkListCount = Nothing
      End If
      If igLinkListLinksTrieExists Then
         igLinkListLinksTrieExists = 0
         igLinkListLabelsLessPtr = Nothing
         igLinkListLabelsMorePtr = Nothing
      End If
      igLinkListSource = Nothing
      igLinkListTarget = Nothing
      igLinkListLinkCount = 0
      igLinkListMaxLinksCount = 0
      sgLinkListName = ""
      bgLinkListIsSorted = False

   End Sub

   ''' <summary>
   ''' Sorts at most once per load: the loaders set bgLinkListIsSorted to False and this routine
   ''' sets it to True, so later calls skip the work. The range starts at 1, which keeps the unused
   ''' element 0 out of the sort.
   ''' </summary>
   Sub SortCurrentLinkListIfNotSorted()

      If bgLinkListIsSorted = False Then
         ' The counts are moved with the pairs that they belong to.
         If igLinkListCountsUsed Then
            QuickSortNumbersWith2NumbersAscending(igLinkListSource, igLinkListTarget, igLinkListCount, 1, igLinkListLinkCount)
         Else
            QuickSortNumbersWithNumbers(igLinkListSource, igLinkListTarget, 1, igLinkListLinkCount)
         End If
         bgLinkListIsSorted = True
      End If

   End Sub

   ''' <summary>
   ''' Writes each link as two binary Integers, source then target, which is the layout
   ''' b_LoadLinkListFromLinkListFile reads back. Counts go to a companion file in link order.
   ''' Labels go to a text file, one per line, only when iSaveLabels is 1.
   ''' </summary>
   Sub SaveCurrentLinkList(Optional ByRef iSaveLabels As Integer = 0)

      Dim i As Integer
      Dim sSaveFileName As String
      sSaveFileName = sgLinkListName + ".ll"
      If System.IO.File.Exists(sSaveFileName) Then
         ' Any answer except Yes, Cancel included, keeps the existing file and saves nothing.
         If MsgBox(sSaveFileName + " already exists! Do you wish to overwrite?", MsgBoxStyle.YesNoCancel) <> MsgBoxResult.Yes Then Exit Sub
         Kill(sSaveFileName)
      End If
      FileOpen(1, sSaveFileName, OpenMode.Binary, OpenAccess.Write)
      ' Each Integer takes four bytes, so a list of 3 links produces a 24-byte file.
      For i = 1 To igLinkListLinkCount
         FilePut(1, igLinkListSource(i))
         FilePut(1, igLinkListTarget(i))
      Next
      FileClose(1)

      If igLinkListCountsUsed Then
         FileOpen(1, sSaveFileName + ".counts.bin", OpenMode.Binary, OpenAccess.Write)
         For i = 1 To igLinkListLinkCount
            FilePut(1, igLinkListCount(i))
         Next
         FileClose(1)
      End If

      If iSaveLabels = 1 Then
         If igLinkListLabelCount > 0 Then
            sSaveFileName = sgLinkListName + ".ll.labels.txt"
            FileOpen(1, sSaveFileName, OpenMode.Output)
            For i = 1 To igLinkListLabelCount
               PrintLine(1, sgLinkListLabels(i))
            Next
            FileClose(1)
         End If
      End If

   End Sub

   ''' <summary>
   ''' Writes each target as a tab-indented line. After each run of links that share a source, it
   ''' writes that source's label followed by a tab and 1. Runs are found by comparing neighbouring
   ''' sources, so links must be grouped by source, as they are after
   ''' SortCurrentLinkListIfNotSorted. At least one link must exist, because element 1 is read
   ''' without a check.
   ''' </summary>
   Sub SaveLinkListInLinkFileFormat(ByRef sFileName As String)

      Dim iCurrentSource As Integer
      Dim i As Integer
      If System.IO.File.Exists(sFileName) Then
         If MsgBox("File " + sFileName + " exists! Do you wish to overwrite it?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
         End If
      End If

      FileOpen(1, sFileName, OpenMode.Output)
      PrintLine(1, vbTab + sgLinkListLabels(igLinkListTarget(1)))
      iCurrentSource = igLinkListSource(1)
      ' With sources 1,1,2 and targets 5,6,7, the loop writes tab+label5, tab+label6, label1+tab+1
      ' and tab+label7; the closing line then writes label2+tab+1.
      For i = 2 To igLinkListLinkCount
         If iCurrentSource <> igLinkListSource(i) Then
            PrintLine(1, sgLinkListLabels(iCurrentSource) + vbTab + "1")
            iCurrentSource = igLinkListSource(i)
         End If
         PrintLine(1, vbTab + sgLinkListLabels(igLinkListTarget(i)))
      Next
      ' Closes the last run, which the loop never writes because it only writes a source when the
      ' next link's source differs.
      PrintLine(1, sgLinkListLabels(igLinkListSource(igLinkListLinkCount)) + vbTab + "1")
      FileClose(1)

   End Sub

   ''' <summary>
   ''' Reads the file twice. The first pass counts non-blank lines to size the array exactly, and
   ''' the second fills it, so label i is the i-th non-blank line and blank lines get no index.
   ''' Returns -1 on success, or 0 with the count left at 0 when the file is missing.
   ''' </summary>
   Function b_LoadLinkListLabelsFromLinkListFile(ByRef sFileName As String) As Integer

      Dim sBuff As String
      igLinkListLabelCount = 0
      If System.IO.File.Exists(sFileName) = False Then b_LoadLinkListLabelsFromLinkListFile = 0 : Exit Function
      'Pass 1 - count the labels
      FileOpen(1, sFileName, OpenMode.Input)
      Do Until EOF(1)
         sBuff = LineInput(1)
         If sBuff <> "" Then igLinkListLabelCount += 1
      Loop
      FileClose(1)
      ' ReDim to the count gives indices 0 to count, and element 0 stays unused.
      ReDim sgLinkListLabels(igLinkListLabelCount)
      igLinkListMaxLabelsCount = igLinkListLabelCount
      igLinkListLabelCount = 0

      'Pass 2 - load the labels into the list
      FileOpen(1, sFileName, OpenMode.Input)
      Do Until EOF(1)
         sBuff = LineInput(1)
         If sBuff <> "" Then igLinkListLabelCount += 1 : sgLinkListLabels(igLinkListLabelCount) = sBuff
      Loop
      FileClose(1)
      b_LoadLinkListLabelsFromLinkListFile = -1

   End Function

   ''' <summary>
   ''' Makes two passes over the binary pairs. The first counts pairs with a nonzero target to size
   ''' the arrays, and the second stores them, so a pair with target 0 is dropped and the following
   ''' pairs move up. The trie flags are cleared and the link trie arrays erased. Returns -1 on
   ''' success and 0 if the file is missing.
   ''' </summary>
   Function b_LoadLinkListFromLinkListFile(ByRef sFileName As String, ByRef iLoadLabelsToo As Integer) As Integer

      Dim iCountFromFile As Integer
      Dim iSource As Integer
      Dim i As Integer
      Dim iTarget As Integer
      If System.IO.File.Exists(sFileName) = False Then b_LoadLinkListFromLinkListFile = 0 : Exit Function
      'Pass 1 - calculate the no. of links required
      igLinkListLinkCount = 0
      bgLinkListIsSorted = False
      igLinkListLabelsTrieExists = 0
      igLinkListLinksTrieExists = 0
      igLinkListCountsUsed = -1
      ' The file name becomes the list name, so SaveCurrentLinkList later appends .ll to it.
      sgLinkListName = sFileName
      Erase igLinkListLinksLeftPtr
      Erase igLinkListLinksRightPtr
      FileOpen(1, sFileName, OpenMode.Binary, OpenAccess.Read)
      Do Until EOF(1)
         FileGet(1, iSource)
         FileGet(1, iTarget)
         If iTarget Then igLinkListLinkCount += 1
      Loop
      FileClose(1)
      ReDim igLinkListSource(igLinkListLinkCount)
      ReDim igLinkListTarget(igLinkListLinkCount)
      igLinkListMaxLinksCount = igLinkListLinkCount
      igLinkListLinkCount = 0

      'Pass 2 - load the links into the list
      FileOpen(1, sFileName, OpenMode.Binary, OpenAccess.Read)
      Do Until EOF(1)
         FileGet(1, iSource)
         FileGet(1, iTarget)
         If iTarget Then
            igLinkListLinkCount += 1
            igLinkListSource(igLinkListLinkCount) = iSource
            igLinkListTarget(igLinkListLinkCount) = iTarget
         End If
      Loop
      FileClose(1)

      ' The counts file is read in link order, one Integer per kept link. Whether it exists
      ' decides igLinkListCountsUsed.
      If System.IO.File.Exists(sFileName + ".counts.bin") Then
         ReDim igLinkListCount(igLinkListLinkCount)
         FileOpen(1, sFileName + ".counts.bin", OpenMode.Binary, OpenAccess.Read)
         For i = 1 To igLinkListLinkCount
            FileGet(1, iCountFromFile)
            igLinkListCount(i) = iCountFromFile
         Next
         FileClose(1)
         igLinkListCountsUsed = -1
      Else
         Erase igLinkListCount
         igLinkListCountsUsed = 0
      End If

      ' Labels are read from the file name plus .labels.txt, which is the name SaveCurrentLinkList
      ' writes when the list name plus .ll equals this file name. The label loader's result is not
      ' checked.
      If iLoadLabelsToo Then
         Call b_LoadLinkListLabelsFromLinkListFile(sFileName + ".labels.txt")
      End If

      b_LoadLinkListFromLinkListFile = -1

   End Function

   ''' <summary>
   ''' Builds a list from every .xml file in sRootPath and its subfolders. Capacities start at the
   ''' estimated row and link counts. sInfo receives a text summary, and the function returns -1
   ''' when done.
   ''' </summary>
   Function b_LoadLinkListFromXMLDirectoryStructure(ByRef sRootPath As String, ByRef frmForm As System.Windows.Forms.Form, ByRef sInfo As String, ByRef iEstimatedMaxRows As Integer, ByRef iEstimatedMaxLinks As Integer, ByRef iJustUseHttp As Integer, ByRef iADMFlag As Integer, ByRef iRemoveInitialText As Integer, ByRef iCeilingForLinksPerPage As Integer) As Integer

      Dim iCitingURLCount, iDuplicateCount As Integer
      If sgLinkListName <> "" Then
         ' Choosing Yes keeps the current list and returns 0; choosing No replaces it.
         If MsgBox("Link list already exists!" + sgLinkListName + vbCrLf + "Do you wish to abort?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then b_LoadLinkListFromXMLDirectoryStructure = 0 : Exit Function
      End If
      frmForm.Text = "Loading URLs..."

      bgLinkListIsSorted = False
      igLinkListLabelCount = 0
      igLinkListMaxLabelsCount = iEstimatedMaxRows
      ' The flag becomes part of the name, so root x\ with flag 2 gives x\2dirlinklist.xml.
      sgLinkListName = sRootPath + Format(iADMFlag) + "dirlinklist.xml"
      ReDim sgLinkListLabels(igLinkListMaxLabelsCount)
      bgLinkListIsSorted = False
      igLinkListLabelsTrieExists = True
      ReDim igLinkListLabelsLessPtr(igLinkListMaxLabelsCount)
      ReDim igLinkListLabelsMorePtr(igLinkListMaxLabelsCount)

      igLinkListLinkCount = 0
      igLinkListMaxLinksCount = iEstimatedMaxLinks
      ReDim igLinkListSource(igLinkListMaxLinksCount)
      ReDim igLinkListTarget(igLinkListMaxLinksCount)
      ' Per-link counts are only kept when the flag is above ADM_WHOLE. At those levels
      ' several page links can merge into one pair.
      If iADMFlag > ADM_WHOLE Then
         ReDim igLinkListCount(igLinkListMaxLinksCount)
         igLinkListCountsUsed = True
      Else
         igLinkListCountsUsed = 0
      End If
      igLinkListLinksTrieExists = True
      ReDim igLinkListLinksLeftPtr(igLinkListMaxLinksCount)
      ReDim igLinkListLinksRightPtr(igLinkListMaxLinksCount)

      Call ReadXMLFilesInDirectoryAndAddToLinkList(sRootPath, frmForm, iDuplicateCount, iCitingURLCount, iJustUseHttp, iADMFlag, iRemoveInitialText, iCeilingForLinksPerPage)
      sInfo = Format(igLinkListLabelCount) + " unique URLs" + vbCrLf + Format(igLinkListLinkCount) + " unique links" + vbCrLf + Format(iCitingURLCount) + " Citing URIs" + vbCrLf + Format(iDuplicateCount) + " duplicates" + vbCrLf

      frmForm.Text = Format(igLinkListLabelCount) + " URLs loaded into Link List"
      b_LoadLinkListFromXMLDirectoryStructure = -1

   End Function

   ''' <summary>
   ''' Performs the same setup as b_LoadLinkListFromXMLDirectoryStructure, but for a single file
   ''' with its own page-flag buffer. Here the list name is the file name plus dirlinklist.xml,
   ''' without the flag.
   ''' </summary>
   Function b_LoadLinkListFromXMLFile(ByRef sFileName As String, ByRef frmForm As System.Windows.Forms.Form, ByRef sInfo As String, ByRef iEstimatedMaxRows As Integer, ByRef iEstimatedMaxLinks As Integer, ByRef iJustUseHttp As Integer, ByRef iADMFlag As Integer, ByRef iRemoveInitialText As Integer, ByRef iCeilingForLinksPerPage As Integer) As Integer


      Dim iCitingURLCount, iDuplicateCount As Integer
      Dim iMaxURLsPerPageToIndex As Integer = 10000
      ' The buffer has indices 0 to 10000; FlagIndexablePagesInXMLFile doubles it when a file has
      ' more citing URLs.
      Dim iUseURL(iMaxURLsPerPageToIndex) As Integer
      If sgLinkListName <> "" Then
         If MsgBox("Link list already exists!" + sgLinkListName + vbCrLf + "Do you wish to abort?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then b_LoadLinkListFromXMLFile = 0 : Exit Function
      End If
      frmForm.Text = "Loading URLs..."

      bgLinkListIsSorted = False
      igLinkListLabelCount = 0
      igLinkListMaxLabelsCount = iEstimatedMaxRows
      sgLinkListName = sFileName + "dirlinklist.xml"
      ReDim sgLinkListLabels(igLinkListMaxLabelsCount)
      bgLinkListIsSorted = False
      igLinkListLabelsTrieExists = True
      ReDim igLinkListLabelsLessPtr(igLinkListMaxLabelsCount)
      ReDim igLinkListLabelsMorePtr(igLinkListMaxLabelsCount)

      igLinkListLinkCount = 0
      igLinkListMaxLinksCount = iEstimatedMaxLinks
      ReDim igLinkListSource(igLinkListMaxLinksCount)
      ReDim igLinkListTarget(igLinkListMaxLinksCount)
      If iADMFlag > ADM_WHOLE Then
         ReDim igLinkListCount(igLinkListMaxLinksCount)
         igLinkListCountsUsed = True
      Else
         igLinkListCountsUsed = 0
      End If
      igLinkListLinksTrieExists = True
      ReDim igLinkListLinksLeftPtr(igLinkListMaxLinksCount)
      ReDim igLinkListLinksRightPtr(igLinkListMaxLinksCount)

      Call AddXMLFileToLinkList(sFileName, iDuplicateCount, iCitingURLCount, iJustUseHttp, iADMFlag, iRemoveInitialText, iCeilingForLinksPerPage, iUseURL, iMaxURLsPerPageToIndex)
      sInfo = Format(igLinkListLabelCount) + " unique URLs" + vbCrLf + Format(igLinkListLinkCount) + " unique links" + vbCrLf + Format(iCitingURLCount) + " Citing URIs" + vbCrLf + Format(iDuplicateCount) + " duplicates" + vbCrLf
      frmForm.Text = Format(igLinkListLabelCount) + " URLs loaded into Link List"

      Erase iUseURL
      b_LoadLinkListFromXMLFile = -1

   End Function

   ''' <summary>
   ''' Recursive walk: processes the .xml files in sRootPath first, then each subfolder. File and
   ''' folder names are appended directly to sRootPath, so it must end with a backslash.
   ''' </summary>
   Sub ReadXMLFilesInDirectoryAndAddToLinkList(ByRef sRootPath As String, ByRef frmForm As System.Windows.Forms.Form, ByRef iDuplicateCount As Integer, ByRef iCitingURLCount As Integer, ByRef iJustUseHttp As Integer, ByRef iADMFlag As Integer, ByRef iRemoveInitialText As Integer, ByRef iCeilingForLinksPerPage As Integer)

      ' Static, so the file number shown in the form title keeps rising across all calls and all
      ' later loads in the session.
      Static iXMLFileCount As Integer

      'Recursive!
      Dim i, iFolderCount As Integer
      Dim sFileName As String
      Dim sFolders() As String
      Dim iDirCount As Integer
      Dim iMaxURLsPerPageToIndex As Integer = 10000
      ' Each recursion level allocates its own buffer of 10001 entries. The files in this folder
      ' share it, and the flagging pass may enlarge it.
      Dim iUseURL(iMaxURLsPerPageToIndex) As Integer
      sFileName = Dir(sRootPath + "*.xml")
      Do While sFileName <> ""
         iXMLFileCount += 1
         frmForm.Text = Format(iXMLFileCount) + " " + sRootPath + " " + Format(igLinkListLabelCount, "#,###,###") + " URLs" + Format(igLinkListLinkCount, "#,###,###") + " links,"
         ' Lets the window repaint the progress title and handle input during long scans.
         System.Windows.Forms.Application.DoEvents()
         Call AddXMLFileToLinkList(sRootPath + sFileName, iDuplicateCount, iCitingURLCount, iJustUseHttp, iADMFlag, iRemoveInitialText, iCeilingForLinksPerPage, iUseURL, iMaxURLsPerPageToIndex)
         sFileName = Dir()
      Loop
      frmForm.Text = Format(iXMLFileCount) + " XML files," + Str(igLinkListLinkCount) + " links," + Str(igLinkListLabelCount) + " URLs"
      System.Windows.Forms.Application.DoEvents()

      ' Folder names are collected first and recursed into afterwards. Dir keeps a single
      ' enumeration state, so the recursive call's own Dir searches would reset this folder's
      ' listing.
      iFolderCount = 150
      ReDim sFolders(iFolderCount)
      sFileName = Dir(sRootPath, Microsoft.VisualBasic.FileAttribute.Directory)
      Do While sFileName <> ""
         ' Names without a dot are treated as folders. This skips . and .., and also most files,
         ' since Dir with the Directory attribute returns plain files as well; a folder whose name
         ' contains a dot is not visited.
         If InStr(sFileName, ".") < 1 Then
            iDirCount += 1
            ' The name array doubles when full, for example from 150 to 300 slots.
            If iDirCount > iFolderCount Then
               iFolderCount = iFolderCount * 2
               ReDim Preserve sFolders(iFolderCount)
            End If
            sFolders(iDirCount) = sFileName
         End If
         sFileName = Dir()
      Loop

      'Call self for each folder
      For i = 1 To iDirCount
         Call ReadXMLFilesInDirectoryAndAddToLinkList(sRootPath + sFolders(i) + "\", frmForm, iDuplicateCount, iCitingURLCount, iJustUseHttp, iADMFlag, iRemoveInitialText, iCeilingForLinksPerPage)
      Next i
      Erase iUseURL

   End Sub

   ''' <summary>
   ''' Reads an XML file line by line. A &lt;citingURL&gt; line sets the current source label, and
   ''' each later &lt;link&gt; line becomes a target label recorded as a link from that source. When
   ''' iCeilingForLinksPerPage is below Integer.MaxValue, a flagging pass first marks the pages with
   ''' too many links, and their links are skipped.
   ''' </summary>
   Sub AddXMLFileToLinkList(ByRef sFileName As String, ByRef iDuplicateCount As Integer, ByRef iCitingURLCount As Integer, ByRef iJustUseHttp As Integer, ByRef iADMFlag As Integer, ByRef iRemoveInitialText As Integer, ByRef iCeilingForLinksPerPage As Integer, ByRef iUseURL() As Integer, ByRef iUseURLArraySize As Integer)

      Dim iCoUrlCitingPtr As Integer
      Dim iSourcePtr As Integer
      Dim iLinkCount As Integer
      Dim iTargetPtr As Integer
      Dim sCurrentLine As String
      Dim sCurrentString As String
      Dim iStartPtr As Integer
      Dim iEndPtr As Integer
      Dim iSlashPtr As Integer
      ' The flagging pass opens and closes file number 1 before this routine opens it, so the two
      ' calls must stay in this order.
      If iCeilingForLinksPerPage < Integer.MaxValue Then FlagIndexablePagesInXMLFile(sFileName, iUseURL, iUseURLArraySize, iJustUseHttp, iCeilingForLinksPerPage)
      FileOpen(1, sFileName, OpenMode.Input)
      Do Until EOF(1)
         sCurrentLine = LineInput(1)
         iStartPtr = InStr(sCurrentLine, "<link>")
         If iStartPtr > 0 Then            'could be an end or start of the link tag
            iEndPtr = InStr(sCurrentLine, "</link>")
            If iEndPtr > 0 Then
               sCurrentString = Mid$(sCurrentLine, iStartPtr + 6, iEndPtr - iStartPtr - 6)
               'Enforce iJustUseHttp
               If iJustUseHttp Then If InStr(sCurrentString, "http://") <> 1 Then sCurrentString = ""
               If iRemoveInitialText Then
                  If InStr(sCurrentString, "http://www.") = 1 Then
                     sCurrentString = Mid(sCurrentString, 11)
                  ElseIf InStr(sCurrentString, "http://") = 1 Then
                     sCurrentString = Mid(sCurrentString, 8)
                  End If
               End If
               If sCurrentString <> "" Then
                  'Enforce iADMFlag
                  If iADMFlag = 1 Then
                     'URL with anchors removed
                     iSlashPtr = InStr(sCurrentString, "#")
                     If iSlashPtr > 0 Then
                        sCurrentString = Left$(sCurrentString, iSlashPtr - 1)
                     End If
                  ElseIf iADMFlag = 3 Then
                     ' DomainADM and DirectoryADM take the string ByRef and change it in place.
                     DomainADM(sCurrentString)
                  ElseIf iADMFlag = 2 Then
                     DirectoryADM(sCurrentString)
                  End If
                  ' Counts this page's links after filtering. Each citingURL line resets it, and
                  ' it is used only for the ceiling check.
                  iLinkCount += 1
                  If (iCeilingForLinksPerPage < Integer.MaxValue) Then
                     'Only add links for a page if it is flagged to use it
                     If iUseURL(iCoUrlCitingPtr) Then
                        ' Reports a page that is still flagged although this pass counted more
                        ' links for it than the ceiling allows.
                        If iLinkCount > iCeilingForLinksPerPage Then MsgBox("iUseURL mismatch error at co-url" + Str(iCoUrlCitingPtr) + " too many links [" + Str(iLinkCount) + "], but is flagged to use anyway!!" + vbCrLf + sFileName)
                        ' The returned position is used as the target label index and paired with
                        ' iSourcePtr, which the latest citingURL line set.
                        iTargetPtr = i_GetTriePositionForString(sCurrentString, sgLinkListLabels, igLinkListLabelsLessPtr, igLinkListLabelsMorePtr, igLinkListLabelCount, True)
                        If igLinkListCountsUsed Then
                           ' The helper is chosen only by igLinkListCountsUsed, which the loader
                           ' set from the ADM flag.
                           i_GetTriePositionForTwoLongArraysAndRecordCount(iSourcePtr, iTargetPtr, 1, igLinkListSource, igLinkListTarget, igLinkListCount, igLinkListLinksLeftPtr, igLinkListLinksRightPtr, igLinkListLinkCount)
                        Else
                           i_GetTriePositionForTwoLongArrays(iSourcePtr, iTargetPtr, igLinkListSource, igLinkListTarget, igLinkListLinksLeftPtr, igLinkListLinksRightPtr, igLinkListLinkCount)
                        End If
                     End If
                  Else
                     iTargetPtr = i_GetTriePositionForString(sCurrentString, sgLinkListLabels, igLinkListLabelsLessPtr, igLinkListLabelsMorePtr, igLinkListLabelCount, True)
                     If igLinkListCountsUsed Then
                        i_GetTriePositionForTwoLongArraysAndRecordCount(iSourcePtr, iTargetPtr, 1, igLinkListSource, igLinkListTarget, igLinkListCount, igLinkListLinksLeftPtr, igLinkListLinksRightPtr, igLinkListLinkCount)
                     Else
                        i_GetTriePositionForTwoLongArrays(iSourcePtr, iTargetPtr, igLinkListSource, igLinkListTarget, igLinkListLinksLeftPtr, igLinkListLinksRightPtr, igLinkListLinkCount)
                     End If
                  End If
               End If
            Else
               ' A link tag whose closing tag sits on another line is reported and skipped, so
               ' each tag must open and close on one line.
               MsgBox("Error! <link> but no </link> at line:" + sCurrentLine + vbCrLf + "after" + Str(igLinkListLabelCount) + " URLs")
            End If                  'If finishing link tag
         End If                     'If before link

         iStartPtr = InStr(sCurrentLine, "<citingURL>")
         If iStartPtr > 0 Then
            iEndPtr = InStr(sCurrentLine, "</citingURL>")
            If iEndPtr > 0 Then
               ' A new page resets the per-page link counter that is checked against the ceiling.
               iLinkCount = 0
               sCurrentString = Mid$(sCurrentLine, iStartPtr + 11, iEndPtr - iStartPtr - 11)
               'Enforce iJustUseHttp
               If iJustUseHttp Then If InStr(sCurrentString, "http://") <> 1 Then sCurrentString = ""
               If iRemoveInitialText Then
                  If InStr(sCurrentString, "http://www.") = 1 Then
                     sCurrentString = Mid(sCurrentString, 11)
                  ElseIf InStr(sCurrentString, "http://") = 1 Then
                     sCurrentString = Mid(sCurrentString, 8)
                  End If
               End If
               'Enforce iADMFlag
               If iADMFlag = 1 Then
                  'URL with anchors removed
                  iSlashPtr = InStr(sCurrentString, "#")
                  If iSlashPtr > 0 Then
                     sCurrentString = Left$(sCurrentString, iSlashPtr - 1)
                  End If
               ElseIf iADMFlag = 3 Then
                  DomainADM(sCurrentString)
               ElseIf iADMFlag = 2 Then
                  DirectoryADM(sCurrentString)
               End If
               ' Only non-blank citing URLs advance iCoUrlCitingPtr. iUseURL is indexed by this
               ' number, which FlagIndexablePagesInXMLFile also counts from 1 for each non-blank
               ' citing URL.
               If sCurrentString <> "" Then
                  iCoUrlCitingPtr = iCoUrlCitingPtr + 1
                  If iCeilingForLinksPerPage < Integer.MaxValue Then
                     ' When a page is not flagged, iSourcePtr keeps its previous value. That
                     ' page's links are skipped too, so no link is recorded from it.
                     If iUseURL(iCoUrlCitingPtr) Then
                        iSourcePtr = i_GetTriePositionForString(sCurrentString, sgLinkListLabels, igLinkListLabelsLessPtr, igLinkListLabelsMorePtr, igLinkListLabelCount, True)
                     End If
                  Else
                     iSourcePtr = i_GetTriePositionForString(sCurrentString, sgLinkListLabels, igLinkListLabelsLessPtr, igLinkListLabelsMorePtr, igLinkListLabelCount, True)
                  End If
               End If
            Else
               MsgBox("Error! <citingURL> but no </citingURL> at line:" + sCurrentLine + vbCrLf + "after" + Str(igLinkListLabelCount) + " URLs")
            End If
         End If
         ' Capacity is checked once per line, after any insertions. The labels and their trie
         ' pointers double together, for example from 1000 to 2000 when the count reaches 1000.
         If igLinkListLabelCount = igLinkListMaxLabelsCount Then
            igLinkListMaxLabelsCount = igLinkListMaxLabelsCount * 2
            ReDim Preserve sgLinkListLabels(igLinkListMaxLabelsCount)
            ReDim Preserve igLinkListLabelsLessPtr(igLinkListMaxLabelsCount)
            ReDim Preserve igLinkListLabelsMorePtr(igLinkListMaxLabelsCount)
         End If
         ' The pairs, their trie pointers and, when used, the counts double together so that their
         ' indices stay aligned.
         If igLinkListLinkCount = igLinkListMaxLinksCount Then
            igLinkListMaxLinksCount = igLinkListMaxLinksCount * 2
            ReDim Preserve igLinkListSource(igLinkListMaxLinksCount)
            ReDim Preserve igLinkListTarget(igLinkListMaxLinksCount)
            ReDim Preserve igLinkListLinksLeftPtr(igLinkListMaxLinksCount)
            ReDim Preserve igLinkListLinksRightPtr(igLinkListMaxLinksCount)
            If igLinkListCountsUsed Then ReDim Preserve igLinkListCount(igLinkListMaxLinksCount)
         End If
      Loop
      FileClose(1)

   End Sub

   ''' <summary>
   ''' Pre-pass over the same file. Each non-blank citing URL, after the http filter, gets an
   ''' iUseURL entry set to -1, which becomes 0 once that page's non-blank links exceed
   ''' iCeilingForLinksPerPage. Every index this file reaches is overwritten, so values left from an
   ''' earlier file in the shared buffer do not carry over to it.
   ''' </summary>
   Sub FlagIndexablePagesInXMLFile(ByRef sFileName As String, ByRef iUseURL() As Integer, ByRef iUseURLArraySize As Integer, ByRef iJustUseHttp As Integer, ByRef iCeilingForLinksPerPage As Integer)

      'If iJustUseHttp Then same exclusions as in xml loader
      Dim iLinkCount As Integer
      Dim iCoUrlCitingPtr As Integer
      Dim iEndPtr As Integer
      Dim iStartPtr As Integer
      Dim sCurrentLine As String
      Dim sCurrentString As String

      FileOpen(1, sFileName, OpenMode.Input)
      Do Until EOF(1)
         sCurrentLine = LineInput(1)
         iStartPtr = InStr(sCurrentLine, "<link>")
         If iStartPtr > 0 Then            'could be an end or start of the link tag
            iEndPtr = InStr(sCurrentLine, "</link>")
            If iEndPtr > 0 Then
               sCurrentString = Mid$(sCurrentLine, iStartPtr + 6, iEndPtr - iStartPtr - 6)
               'Enforce iJustUseHttp
               If iJustUseHttp Then If InStr(sCurrentString, "http://") <> 1 Then sCurrentString = ""
               If sCurrentString <> "" Then
                  iLinkCount += 1
                  ' The flag is cleared at the first link past the ceiling, for example the third
                  ' link when the ceiling is 2; later links clear it again with no further effect.
                  If iLinkCount > iCeilingForLinksPerPage Then iUseURL(iCoUrlCitingPtr) = False
               End If                  'If blank
            End If                     'If end link tag
         End If                        'If before end link tag

         iStartPtr = InStr(sCurrentLine, "<citingURL>")
         If iStartPtr > 0 Then
            iEndPtr = InStr(sCurrentLine, "</citingURL>")
            If iEndPtr > 0 Then
               iLinkCount = 0
               sCurrentString = Mid$(sCurrentLine, iStartPtr + 11, iEndPtr - iStartPtr - 11)
               'Enforce iJustUseHttp
               If iJustUseHttp Then If InStr(sCurrentString, "http://") <> 1 Then sCurrentString = ""
               If sCurrentString <> "" Then
                  iCoUrlCitingPtr += 1
                  ' Doubling the ByRef array and its size also grows the caller's buffer, so later
                  ' files reuse the larger array.
                  If iCoUrlCitingPtr > iUseURLArraySize Then
                     iUseURLArraySize = iUseURLArraySize * 2
                     ReDim Preserve iUseURL(iUseURLArraySize)
                  End If
                  iUseURL(iCoUrlCitingPtr) = -1
               End If
            End If                  'If final tag
         End If                     'If citing url
      Loop
      FileClose(1)

   End Sub


   ''' <summary>
   ''' Cuts the string at its last slash and keeps the text before it. "a.org/x/y.html" has slashes
   ''' at 6 and 8 and becomes "a.org/x", and "a.org/" becomes "a.org". A string with no slash, or
   ''' one starting with a slash, is left unchanged.
   ''' </summary>
   Sub DirectoryADM(ByRef sURLWithoutHttp As String)

      Dim i As Integer
      Dim iSlashPtr As Integer
      iSlashPtr = InStr(sURLWithoutHttp, "/")
      If iSlashPtr > 1 Then
         ' Each step searches from just past the previous slash, so i ends at the position of the
         ' last one.
         Do While iSlashPtr > 0
            i = iSlashPtr
            iSlashPtr = InStr(i + 1, sURLWithoutHttp, "/")
         Loop
         sURLWithoutHttp = Left$(sURLWithoutHttp, i - 1)
      End If

   End Sub

   ''' <summary>
   ''' Keeps the text before the first slash and then handles a colon. When at most four characters
   ''' follow the colon, they are dropped together with it, so "a.org:8080/x" becomes "a.org".
   ''' Otherwise the text after the colon is kept, so "x:abcdefgh" becomes "abcdefgh".
   ''' </summary>
   Sub DomainADM(ByRef sURLWithoutHttp As String)

      Dim iSlashPtr As Integer
      iSlashPtr = InStr(sURLWithoutHttp, "/")
      If iSlashPtr > 0 Then sURLWithoutHttp = Left(sURLWithoutHttp, iSlashPtr - 1)
      iSlashPtr = InStr(sURLWithoutHttp, ":")
      If iSlashPtr > 0 Then
         ' For "a.org:8080" the colon is at 6 and the length is 10, so 6 >= 6 and the port is
         ' removed; five or more characters after the colon lead to the other branch.
         If iSlashPtr >= Len(sURLWithoutHttp) - 4 Then       'remove port address
            sURLWithoutHttp = Left(sURLWithoutHttp, iSlashPtr - 1)
         Else
            sURLWithoutHttp = Mid(sURLWithoutHttp, iSlashPtr + 1)
         End If
      End If

   End Sub

End Module
