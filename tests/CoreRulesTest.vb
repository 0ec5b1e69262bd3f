Imports Norroto.West.Core.Utility

Public Class CoreRulesTest

    <Fact>
    Public Sub FormatsAreAddedOnlyWhenTheDigitsFit()
        ' Each "@" takes one digit, so six digits fill the pattern.
        Assert.Equal("26/12/15", SharedFormat.OriginalF("261215", "@@/@@/@@"))
        ' Four digits are too few for a date, so the text is left as it is.
        Assert.Equal("2612", SharedFormat.DateYmdF("2612"))
    End Sub

End Class
