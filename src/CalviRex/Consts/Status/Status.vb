' Groups the string, integer and enum codes used by printing, slip, import, auto-run and B2 cloud
' handling; most codes are one-character strings. Several classes pair their constants with a
' shared GetName that turns a code into a Japanese screen label. Each GetName returns an empty
' string for Nothing or an unknown code, so callers can show the result without a null check. The
' GetName methods match literal strings, not the class constants, so changing a constant's value
' also means changing the matching Case.
Namespace CalviRex.Consts.Status

    Public Class PrintMode
        Public Const preview = "0"
        Public Const print = "1"

        Public Shared Function GetName(printMode As String) As String
            If printMode Is Nothing Then Return ""
            Select Case printMode
                Case "0"
                    Return "プレビュー"
                Case "1"
                    Return "印刷"
                Case Else
                    Return ""
            End Select
        End Function
    End Class

    ''' <summary>
    ''' The GetName labels map the codes this way: "0" is a new issue, "1" and "2" are reprints
    ''' (chosen from history or from detailed conditions), "3" is an additional issue, and "4" and
    ''' "5" are individual issues from master data or from imported data.
    ''' </summary>
    Public Class PrintCondition
        Public Const MIHAKO = "0"
        Public Const REPRINT_RIREKI = "1"
        Public Const REPRINT_INPUT = "2"
        Public Const ADD_PRINT = "3"
        Public Const KOBETU_PRINT = "4"
        Public Const KOBETU_NEW_PRINT = "5"

        Public Shared Function GetName(printConditon As String) As String
            If printConditon Is Nothing Then Return ""
            Select Case printConditon
                Case "0"
                    Return "新規発行"
                Case "1"
                    Return "印刷履歴より選択して再印刷"
                Case "2"
                    Return "詳細条件を指定して再印刷"
                Case "3"
                    Return "追加発行"
                Case "4"
                    Return "個別発行（マスタ）"
                Case "5"
                    Return "個別発行（データ取込）"
                Case Else
                    Return ""
            End Select
        End Function
    End Class

    ''' <summary>
    ''' Unlike the code classes, these constants hold the literal label text itself, so a stored
    ''' value matches only if the text is exactly the same.
    ''' </summary>
    Public Class PrintSettingInfo
        Public Const YosiNameHatu = "発払い"
        Public Const YosiNameCollect = "コレクト"
        Public Const KyusiNameRenzokuRoll = "連続ロール"
        Public Const KyusiNameNormal = "標準"
        Public Const UseThermalPrintOkabe = "Okabe"
        Public Const UseThermalPrintSato = "SATO"

    End Class

    ''' <summary>
    ''' Mixes Integer limits (a day count of 100 and an amount of 300000) with string markers in one
    ''' class.
    ''' </summary>
    Public Class OkurijyoInfo

        '送り状有効期日(デフォルト)
        Public Const OKURIJYO_NO_YUKOU_DAYS = 100
        '集荷回収最大金額
        Public Const OKURIJYO_COLLECT_MAX_MONEY = 300000
        Public Const OKURIJYO_SAIHAKKO = "[再]"
        Public Const B2_SHOHINSIZE = "**"

    End Class

    Public Class NohinsyoInfo
        ''' <summary>
        ''' The padding string is eleven asterisks; the display count is a typed Integer of 12.
        ''' </summary>
        Public Const STR_PAD_MUKOU_KINGAKU = "***********"
        Public Const NOHINSYO_DISP_NUM As Integer = 12
    End Class

    'フラグ
    Public Class Flg
        Public Const FlgOn As String = "1"
        Public Const FlgOff As String = "0"
    End Class
    '検索フラグ
    Public Class KenpSchFlg
        Public Const FlgKenpOn As String = "1"
        Public Const FlgKenpOff As String = "0"
        ''' <summary>
        ''' Adds "9" as a third value besides on and off, which Flg does not have.
        ''' </summary>
        Public Const FlgKenpAll As String = "9"
    End Class

    'レイアウトパターン
    Public Class layoutPattern
        ''' <summary>
        ''' Each value is an XML file name rather than a code.
        ''' </summary>
        Public Const Standard As String = "NomalPattern.xml"
        Public Const B2 As String = "B2Pattern.xml"
        Public Const Ecat As String = "EcatPattern.xml"
        Public Const EcatFix As String = "EcatFixedLengthPattern.xml"
    End Class

    ''' <summary>
    ''' Holds three separate code groups. File-check and import-unit codes start at "1", while the
    ''' warning setting uses "1" for import and "0" for skip, so a value only has meaning within its
    ''' own group.
    ''' </summary>
    Public Class AutoRun
        'ファイルチェック内容
        Public Const FILECHK_FILENAME = "1"
        Public Const FILECHK_BYTE = "2"
        Public Const FILECHK_TRIGGER = "3"

        '取込単位
        Public Const IMPUNIT_FILE = "1" 'ファイル
        Public Const IMPUNIT_FOLDER = "2" 'フォルダ

        'ファイル取込（警告時）
        Public Const WARNING_IMPORT = "1" '取込
        Public Const WARNING_SKIP = "0" 'スキップ
    End Class

    'B2クラウド系
    Public Class B2Info

        ''' <summary>
        ''' The values are not contiguous: 0 to 6, then 9, 90 and 99. A range check such as value
        ''' &lt;= 6 would reject valid states, and VB converts an undefined integer to this enum
        ''' without error.
        ''' </summary>
        Public Enum XML_STATUS As Integer
            Status_OK = 0 ' 正常
            Status_NotUser = 1 ' 未登録のユーザー
            Status_ReDownLoad = 2 'ユーザー情報の更新が発生
            Status_FirstUse = 3 'アプリ初回起動時
            Status_Stop = 4 ' サービスの利用停止中
            Status_NotB2User = 5 'B2クラウドユーザー未登録
            Status_Meintenance = 6 'メンテナンス中
            Status_DelUser = 9 ' 解約済みユーザー
            Status_SysErr = 99 ' サーバーエラー
            Status_EtcErr = 90 ' その他のエラ
        End Enum

        ''' <summary>
        ''' Err is the only negative member, and Etc is 9 instead of following NG at 2.
        ''' </summary>
        Public Enum RecvXmlCheckState As Integer
            Correct = 0
            NG = 1
            Err = (-1)
            Etc = 9
        End Enum

        Public Const TB_SYS_INFO As String = "SystemErrorResponse"
        ''' <summary>
        ''' A fixed string of twenty asterisks.
        ''' </summary>
        Public Const DummyPass As String = "********************"

        ''' <summary>
        ''' SUCCESS is zero and both failures are negative, so a result below 0 covers the general
        ''' error and the timeout.
        ''' </summary>
        Public Enum RETURN_TYPE As Integer

            ''' <summary>成功</summary>
            SUCCESS = 0

            ''' <summary>エラー</summary>
            [ERR] = -1

            ''' <summary>タイムアウト</summary>
            TIMEOUT_ERR = -2
        End Enum

        ''' <summary>
        ''' From here on, the constants hold Japanese table or record names, while TB_SYS_INFO above
        ''' holds an English identifier.
        ''' </summary>
        Public Const TB_USER_INFO As String = "ユーザ情報管理テーブル"

        ''' <summary>請求先マスタ</summary>
        Public Const TB_SEIKYUU_MST As String = "請求先マスタ"

        ''' <summary>顧客情報マスタ</summary>
        Public Const TB_KOKYAKU_MST As String = "顧客情報マスタ"

        ''' <summary>ペイメント加盟店番号</summary>
        Public Const TB_PAYMENT_INFO As String = "ペイメント加盟店番号"

        ''' <summary>運賃マスタ</summary>
        Public Const TB_UNCHIN_MST As String = "運賃マスタ"
        ''' <summary>地帯別運賃</summary>
        Public Const TB_UCHITAIB_INFO As String = "地帯別運賃"
        ''' <summary>特定運賃</summary>
        Public Const TB_UTOKUTEI_INFO As String = "特定運賃"
    End Class

    ''' <summary>
    ''' Unlike TorikomiErrFlag, normal is "2" here and "0" means a warning, so the two flag sets
    ''' cannot be used in place of each other.
    ''' </summary>
    Public Class ImportStatus
        Public Const ALERT = "0"
        Public Const ERR = "1"
        Public Const NOMAL = "2"

        Public Shared Function GetName(importStatus As String) As String
            If importStatus Is Nothing Then Return ""
            Select Case importStatus
                Case "0"
                    Return "警告"
                Case "1"
                    Return "異常(取込)"
                Case "2"
                    Return "正常"
                Case Else
                    Return ""
            End Select
        End Function
    End Class

    ''' <summary>
    ''' File format codes run from "0" to "2", one per constant.
    ''' </summary>
    Public Class FileType
        Public Const FileTypeCsv = "0"
        Public Const FlgTypeFix = "1"
        Public Const FlgTypeXls = "2"

    End Class

End Namespace
