Imports System.Text
Imports CalviRex.Utility

Public Class CharacterSetUtilityTest

    Private Const Sample As String = "お届け先マスタ,東京都千代田区丸の内一丁目,電話番号,備考欄には全角の文字を書きます。" & vbCrLf

    Private Shared Function Repeat(ByVal text As String, ByVal count As Integer) As String
        Return String.Concat(Enumerable.Repeat(text, count))
    End Function

    <Theory>
    <InlineData(932)>
    <InlineData(65001)>
    <InlineData(51932)>
    Public Sub DetectsTheCodePageOfJapaneseText(ByVal codePage As Integer)
        Dim bytes = Encoding.GetEncoding(codePage).GetBytes(Repeat(Sample, 8))
        Dim found = CharacterSetUtility.DetectEncoding(bytes).CodePage
        If codePage = 51932 Then
            Assert.Contains(found, {51932, 20932})
        Else
            Assert.Equal(codePage, found)
        End If
    End Sub

    <Fact>
    Public Sub InputShorterThan256BytesIsRepeatedBeforeDetection()
        Dim bytes = Encoding.GetEncoding(932).GetBytes("東京都千代田区丸の内")
        Assert.True(bytes.Length < 256)
        Assert.Equal(932, CharacterSetUtility.DetectEncoding(bytes).CodePage)
    End Sub

    <Fact>
    Public Sub EmptyInputGivesNothing()
        Assert.Null(CharacterSetUtility.DetectEncoding(New Byte() {}))
    End Sub

End Class
