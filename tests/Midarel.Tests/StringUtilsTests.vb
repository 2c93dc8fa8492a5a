Imports Midarel.Common.Util

Public Class StringUtilsTests

    <Fact>
    Public Sub SplitsRequestIntoTokensKeepingQuotedText()
        ' Without separator arguments, a run of spaces splits once, and quotes group a token and
        ' are removed.
        Assert.Equal({"put", "a b.txt", "/x"}, StringUtils.SplitData("put  ""a b.txt"" /x"))
        ' An empty quoted pair still yields an empty token.
        Assert.Equal({"login", "", "pw"}, StringUtils.SplitData("login """" pw"))
    End Sub

    <Fact>
    Public Sub SplitsAtSeparatorsOutsideQuotes()
        ' A separator inside the quote character stays in the token. A trailing separator adds an
        ' empty last token.
        Assert.Equal({"Date", "format", "yyyy,MM"}, StringUtils.SplitData("Date,format,""yyyy,MM""", ",", """"))
        Assert.Equal({"Value", ""}, StringUtils.SplitData("Value,", ",", """"))
    End Sub

End Class
