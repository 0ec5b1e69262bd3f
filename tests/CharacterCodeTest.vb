Imports CalviRex.Utility

Public Class CharacterCodeTest

    <Fact>
    Public Sub ControlCharactersAreCodesZeroToThirtyOneOnly()
        ' Codes 0, 9 and 31 are expected to count as control characters, and space (32), DEL (127)
        ' and a wide character not to, so the range is 0 through 31 with both ends included.
        Assert.True(CharacterCode.ExistsControlCharacter(ChrW(0)))
        Assert.True(CharacterCode.ExistsControlCharacter(ChrW(9)))
        Assert.True(CharacterCode.ExistsControlCharacter(ChrW(31)))
        Assert.False(CharacterCode.ExistsControlCharacter(" "c))
        Assert.False(CharacterCode.ExistsControlCharacter(ChrW(127)))
        Assert.False(CharacterCode.ExistsControlCharacter("あ"c))
    End Sub

End Class
