Imports CalvoLor
Imports Xunit

''' <summary>The gaps that stopped the first build, through the code that calls them.</summary>
Public Class BuildGapTests

    ''' <summary>
    ''' Each row pairs a word with the stem expected after all five steps, from plurals and -ed or
    ''' -ing endings to suffixes such as "-ational" and "-ical".
    ''' </summary>
    <Fact>
    Public Sub PorterStemmerRunsAllFiveSteps()
        Dim sCases(,) As String = {{"caresses", "caress"}, {"ponies", "poni"}, {"feed", "feed"}, {"agreed", "agre"},
            {"plastered", "plaster"}, {"motoring", "motor"}, {"hopping", "hop"}, {"filing", "file"}, {"happy", "happi"},
            {"relational", "relat"}, {"conditional", "condit"}, {"triplicate", "triplic"}, {"formalize", "formal"},
            {"electrical", "electr"}}
        For i As Integer = 0 To sCases.GetUpperBound(0)
            ' The expected stem comes first, so a failure shows the wanted stem next to what
            ' s_PorterAlgorithm returned.
            Assert.Equal(sCases(i, 1), modPorter.s_PorterAlgorithm(sCases(i, 0)))
        Next
    End Sub
End Class
