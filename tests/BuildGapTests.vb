Imports System.IO
Imports System.Windows.Forms
Imports CalvoLor
Imports Xunit

''' <summary>The gaps that stopped the first build, through the code that calls them.</summary>
Public Class BuildGapTests

    <Fact>
    Public Sub PorterStemmerRunsAllFiveSteps()
        Dim sCases(,) As String = {{"caresses", "caress"}, {"ponies", "poni"}, {"feed", "feed"}, {"agreed", "agre"},
            {"plastered", "plaster"}, {"motoring", "motor"}, {"hopping", "hop"}, {"filing", "file"}, {"happy", "happi"},
            {"relational", "relat"}, {"conditional", "condit"}, {"triplicate", "triplic"}, {"formalize", "formal"},
            {"electrical", "electr"}}
        For i As Integer = 0 To sCases.GetUpperBound(0)
            Assert.Equal(sCases(i, 1), modPorter.s_PorterAlgorithm(sCases(i, 0)))
        Next
    End Sub

    <Fact>
    Public Sub CountryNamesForTLDsAndUnknownCodesUnchanged()
        Assert.Equal("United Kingdom", TLDs.s_NameTLD("uk"))
        Assert.Equal("Germany", TLDs.s_NameTLD("de"))
        Assert.Equal("com", TLDs.s_NameTLD("com"))
        Assert.Equal("fr", TLDs.s_EstimateTLDFromGenericURL("www.paris-hotels.com"))
        Assert.Equal("", TLDs.s_EstimateTLDFromGenericURL("www.example.com"))
    End Sub

    <Fact>
    Public Sub BannedArrayKeepsOnlyTheSitesEntries()
        Dim sFolder As String = s_NewFolder("banned-array")
        File.WriteAllText(sFolder & "banned.txt", "Some help text" & vbCrLf & "[mist.edu]" & vbCrLf & "http://www.mist.edu/frog/" & vbCrLf &
                          "http://opac.mist.edu/" & vbTab & "old catalogue" & vbCrLf & vbCrLf & "[univ.example]" & vbCrLf & "http://www.univ.example/mirror/" & vbCrLf)
        Ui.Run(Sub()
                   Dim frmIndex As New frmMakeFullSiteIndex
                   Assert.Equal(2, o_Call(frmIndex, "i_InitialiseBannedArray", sFolder & "banned.txt", "www.mist.edu"))
                   Dim sBanned() As String = o_Field(frmIndex, "sgBannedArray")
                   Assert.Equal({"www.mist.edu/frog/", "opac.mist.edu/"}, sBanned.Skip(1).ToArray())
                   Assert.Equal(0, o_Call(frmIndex, "i_InitialiseBannedArray", sFolder & "banned.txt", "www.other.org"))
                   frmIndex.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub WizardShowsFirstUsePanelWithoutIniFile()
        Ui.Run(Sub()
                   Dim sIni As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "SocSciBot.ini")
                   If File.Exists(sIni) Then File.Delete(sIni)
                   If File.Exists("SocSciBot.ini") Then File.Delete("SocSciBot.ini")
                   Dim frmWizard As New frmCrawlWizard
                   frmWizard.Show()
                   Assert.True(frmWizard.fraStartup.Visible)
                   Assert.False(frmWizard.fraProjects.Visible)
                   Assert.EndsWith("crawler_data", frmWizard.txtSaveDataFolder.Text)
                   frmWizard.Dispose()
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadSelectedNodeAddsItsLinksAsNodesAndArrows()
        Dim dPages As New Dictionary(Of String, String) From {
            {"home.html", "<html><body><a href=""a.html"">A</a> <a href=""b.html"">B</a> <a href=""a.html"">A again</a></body></html>"}}
        Using site As New LocalSite(dPages)
            Ui.Run(Sub()
                       Dim frmNet As New Network
                       frmNet.Show()
                       CType(o_Field(frmNet, "sgNodeName"), String())(1) = site.sgRoot.Substring(7) & "home.html"
                       frmNet.igNodeCount = 1
                       frmNet.igArrowCount = 0
                       CType(o_Field(frmNet, "bgNodeSelected"), Boolean())(1) = True
                       o_Call(frmNet, "mnuDownloadSelectedNode_Click", Nothing, EventArgs.Empty)
                       Assert.Equal(3, frmNet.igNodeCount)
                       Assert.Equal(2, frmNet.igArrowCount)
                       Dim sNames() As String = o_Field(frmNet, "sgNodeName")
                       Assert.Equal(site.sgRoot.Substring(7) & "b.html", sNames(3))
                       frmNet.Dispose()
                   End Sub)
        End Using
    End Sub
End Class
