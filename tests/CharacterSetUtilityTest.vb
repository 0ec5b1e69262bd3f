Imports System.Text
Imports CalviRex.Utility

Public Class CharacterSetUtilityTest

    ''' <summary>
    ''' The sample is wide-character Japanese text ending in a CR LF pair, so once it is encoded
    ''' every kanji and kana takes a multi-byte sequence.
    ''' </summary>
    Private Const Sample As String = "お届け先マスタ,東京都千代田区丸の内一丁目,電話番号,備考欄には全角の文字を書きます。" & vbCrLf

    <Fact>
    Public Sub DetectsTheCodePageOfJapaneseText()
        ' Eight copies give the detector plenty of input, and 932 is the Windows Shift_JIS code
        ' page that the result must report.
        Dim bytes = Encoding.GetEncoding(932).GetBytes(String.Concat(Enumerable.Repeat(Sample, 8)))
        Assert.Equal(932, CharacterSetUtility.DetectEncoding(bytes).CodePage)
    End Sub

    <Fact>
    Public Sub InputShorterThan256BytesIsRepeatedBeforeDetection()
        Dim bytes = Encoding.GetEncoding(932).GetBytes("東京都千代田区丸の内")
        ' The guard shows that the input really is under 256 bytes, so a short sample is expected
        ' to give the same code page as the long one.
        Assert.True(bytes.Length < 256)
        Assert.Equal(932, CharacterSetUtility.DetectEncoding(bytes).CodePage)
    End Sub

    <Fact>
    Public Sub EmptyInputGivesNothing()
        ' An empty array is expected to give Nothing, not a default encoding.
        Assert.Null(CharacterSetUtility.DetectEncoding(New Byte() {}))
    End Sub

End Class
