''' <summary>The program's own rules that Names Matching, the file names and the match list rest on.</summary>
Public Class RuleTests
    ''' <summary>
    ''' Each row pairs two strings with the code StrCompare should return, from plain equality (case
    ''' and outer spaces ignored) through containment either way, the same after normalizing, and
    ''' near versus different spellings.
    ''' </summary>
    <Theory>
    <InlineData("", "", mdlString.cmpEqual)>
    <InlineData("Smith", "", mdlString.cmpDifferent)>
    <InlineData(" smith ", "SMITH", mdlString.cmpEqual)>
    <InlineData("Smith", "Smith Ltd", mdlString.cmp1In2)>
    <InlineData("Smith Ltd", "smith", mdlString.cmp2In1)>
    <InlineData("Mr. Smith & Co", "SMITH CO", mdlString.cmpEqualNorm)>
    <InlineData("Smith, Jones", "Smith Jones Group Brown", mdlString.cmp1In2Norm)>
    <InlineData("Smith-Jones Inc", "SMITH-JONE LTD", mdlString.cmp2In1Norm)>
    <InlineData("JONSON", "JONSEN", mdlString.cmpNear)>
    <InlineData("JONSON", "JACKSON", mdlString.cmpDifferent)>
    Public Sub StrCompareRatesSimilarity(ByVal s1 As String, ByVal s2 As String, ByVal expected As Integer)
        Assert.Equal(expected, mdlString.StrCompare(s1, s2))
    End Sub

    <Fact>
    Public Sub StrNormalizeDropsStopCharactersAndWords()
        ' Titles, punctuation and the words "and" and "LTD" are expected to drop out, runs of
        ' spaces to close up and the rest to be upper-cased.
        Assert.Equal("SMITH JONES", mdlString.StrNormalize(" Mr. Smith;  and Jones LTD. "))
    End Sub

    <Fact>
    Public Sub ParseFileNameSplitsPathNameAndExtension()
        Dim p As String = "", n As String = "", x As String = ""
        mdlCommon.ParseFileName("C:\data\a.b.xls", p, n, x)
        Assert.Equal({"C:\data\", "a.b", "xls"}, {p, n, x})
        ' A leading dot stays in the name, leaving the path and extension empty.
        mdlCommon.ParseFileName(".xml", p, n, x)
        Assert.Equal({"", ".xml", ""}, {p, n, x})
    End Sub

    <Fact>
    Public Sub FindStringInListIgnoresCaseOnlyWhenAsked()
        Dim cb As New ComboBox
        cb.Items.AddRange({"Ann", "Bob"})
        Assert.Equal(1, mdlCommon.FindStringInList(cb, "BOB", True))
        Assert.Equal(-1, mdlCommon.FindStringInList(cb, "Bo", True))
        Assert.Equal(1, mdlCommon.FindStringInList(cb, "Bob", False))
    End Sub
End Class
