' Defines the okurijo type codes with two lookups: GetName for a label and GetColor for a pale
' background color. No constant uses "1", so that value falls to the undefined-type label.
Namespace CalviRex.Consts.Db
Public Class OkurijoSyubetu
    Public Shared Function GetName(okurijoSyubetu As String) As String
        If okurijoSyubetu Is Nothing Then Return ""

        Select Case okurijoSyubetu
            Case HATU_BARAI
                Return "発払"
            Case COLLECT
                Return "コレクト"
            Case MAIL
                Return "メール便"
            Case TIME
                Return "タイム"
            Case CHAKU_BARAI
                Return "着払"
            Case SOKUTATSU_MAIL
                Return "速達メール便"
            ' Unlike the sibling lookups, an unknown code returns a visible placeholder label
            ' instead of an empty string; Nothing still returns empty.
            Case Else
                Return "未定義の送り状種別"
        End Select
    End Function

    ''' <summary>
    ''' Writes through the ByRef color and returns True only for a code that has a color. For
    ''' Nothing, タイム, 着払 or unknown codes it returns False and leaves the caller's color untouched,
    ''' so the caller's prior value stays in place.
    ''' </summary>
    Public Shared Function GetColor(okurijoSyubetu As String, ByRef color As Color) As Boolean
        If okurijoSyubetu Is Nothing Then Return False

        Select Case okurijoSyubetu
            Case HATU_BARAI
                color = Color.FromArgb(229, 255, 229) '薄緑※ExcelPalletカラー名「淡い緑」
            Case COLLECT
                color = Color.FromArgb(255, 229, 255) '薄ピンク※ExcelPalletカラー名「薄いマゼンタ」
            ' Both mail types share the same pale yellow.
            Case MAIL, SOKUTATSU_MAIL
                color = Color.FromArgb(255, 255, 229) '薄黄※ExcelPalletカラー名「黄色の薄いカラー」
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' 0:発払
    ''' </summary>
    Public Const HATU_BARAI As String = "0"
    ''' <summary>
    ''' 2:コレクト
    ''' </summary>
    Public Const COLLECT As String = "2"
    ''' <summary>
    ''' 3:メール便
    ''' </summary>
    Public Const MAIL As String = "3"
    ''' <summary>
    ''' 4:タイム
    ''' </summary>
    Public Const TIME As String = "4"
    ''' <summary>
    ''' 5:着払
    ''' </summary>
    Public Const CHAKU_BARAI As String = "5"
    ''' <summary>
    ''' 6:速達
    ''' </summary>
    Public Const SOKUTATSU_MAIL As String = "6"
End Class
End Namespace
