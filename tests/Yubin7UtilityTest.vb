Imports CalviRex.Utility

''' <summary>
''' The collection keeps these tests from running in parallel, since one of them closes and reopens
''' the shared dictionaries that the others rely on.
''' </summary>
<Collection("AdvZip")>
Public Class Yubin7UtilityTest

    ''' <summary>
    ''' xUnit builds a new instance for each test, so both dictionaries are opened, expecting 0,
    ''' before every test.
    ''' </summary>
    Public Sub New()
        Assert.Equal(0, Yubin7Utility.AdvZipOpen())
        Assert.Equal(0, Yubin7Utility.AdvCmpOpen())
    End Sub

    <Fact>
    Public Sub GetAddressGivesPrefectureAndCityOfACode()
        Dim ken As String = Nothing, cty1 As String = Nothing, cty2 As String = Nothing
        Assert.True(Yubin7Utility.GetAddress("4860842", ken, cty1, cty2))
        Assert.Equal("愛知県", ken)
        Assert.Equal("春日井市", cty1)
        Assert.Equal("", cty2)
        ' An unknown code and an empty code both give False instead of throwing.
        Assert.False(Yubin7Utility.GetAddress("9999999", ken, cty1, cty2))
        Assert.False(Yubin7Utility.GetAddress("", ken, cty1, cty2))
    End Sub

    <Fact>
    Public Sub CheckZipAddressMatchesTheAddressOfTheCode()
        Assert.True(Yubin7Utility.CheckZipAddress("100-0005", "東京都千代田区丸の内１－１"))
        ' The code is accepted with or without its hyphen, and the address with or without
        ' prefecture or spaces.
        Assert.True(Yubin7Utility.CheckZipAddress("1000005", "千代田区 丸の内"))
        ' A spelling that the JIS lookup does not know is still checked against the code's address.
        Assert.True(Yubin7Utility.CheckZipAddress("100-0005", "東京都千代田区丸ノ内１－１"))
        Assert.True(Yubin7Utility.CheckZipAddress("100-0005", "東京都 千代田区丸ノ内１－１"))
        ' A wrong prefecture fails even though the rest of the address matches.
        Assert.False(Yubin7Utility.CheckZipAddress("1000005", "大阪府千代田区丸の内"))
        Assert.False(Yubin7Utility.CheckZipAddress("4860842", "東京都千代田区丸の内"))
    End Sub

    <Fact>
    Public Sub AClosedDictionaryFindsNothingAndEnds()
        Yubin7Utility.AdvZipClose()
        Try
            Dim ken As String = Nothing, cty1 As String = Nothing, cty2 As String = Nothing
            Assert.False(Yubin7Utility.GetAddress("4860842", ken, cty1, cty2))
            ' The search runs on a task with a 10-second wait, so a search that never ends fails
            ' rather than hangs.
            Dim search = Task.Run(Function() Yubin7Utility.SearchAddress("100", "丸の内"))
            Assert.True(search.Wait(TimeSpan.FromSeconds(10)))
            Assert.Empty(search.Result)
        Finally
            ' The ZIP dictionary is reopened even on failure, so later tests still find addresses.
            Yubin7Utility.AdvZipOpen()
        End Try
    End Sub

    <Fact>
    Public Sub SearchAddressListsEveryMatchOnce()
        Dim byZip = Yubin7Utility.SearchAddress("100", "")
        ' A zip prefix of "100" gives three codes in ascending order, each once, including a
        ' company entry.
        Assert.Equal(New String() {"1000001", "1000005", "1008111"}, byZip.Select(Function(a) a.Zip7).ToArray())
        Assert.Equal("宮内庁", byZip(2).CmpName)
        Assert.Equal("ﾏﾙﾉｳﾁ", byZip(1).TwnK)
        Dim byAddress = Yubin7Utility.SearchAddress("", "春日井市")
        Assert.Equal(New String() {"4860000", "4860842"}, byAddress.Select(Function(a) a.Zip7).ToArray())
        ' With both criteria empty, no rows come back.
        Assert.Empty(Yubin7Utility.SearchAddress("", ""))
    End Sub

End Class
