Namespace CalviRex.Consts.Db
''' <summary>
''' Setting values grouped by prefix. Several groups reuse "0", "1" and "2", so a value only has
''' meaning alongside the key it was read from. OKURIJO_SORT_ITEM_ASC and _DESC equal the SQL
''' ordering keywords. USE_YUBIN7, B2_ONLINE and B2_OFFLINE_DATA share names with HanyoCode keys,
''' but here they are values, not key text.
''' </summary>
Public Class MKanriEntityItem
    ''' <summary>
    ''' 0：B2のオフライン発行使用しない
    ''' </summary>
    Public Const B2_OFFLINE As String = "0"
    ''' <summary>
    ''' 1：B2のオンライン発行使用する
    ''' </summary>
    Public Const B2_ONLINE As String = "1"
    ''' <summary>
    ''' 2：B2のオフライン発行 & 全銀バッチ発行する
    ''' </summary>
    Public Const B2_OFFLINE_ZENGIN As String = "2"
    ''' <summary>
    ''' 0：伝票入力担当者が採番する。
    ''' </summary>
    Public Const OKURIJO_SAIBAN_NINUSI As String = "0"

    ''' <summary>
    ''' 1：システムが送り状番号を採番する
    ''' </summary>
    Public Const OKURIJO_SAIBAN_SYSTEM As String = "1"

    ''' <summary>
    ''' 2：自動でB2へパック追加する
    ''' </summary>
    Public Const OKURIJO_SAIBAN_B2 As String = "2"

    ''' <summary>
    ''' 0：一括出力する
    ''' </summary>
    Public Const YOTEI_IS_ONE_FILE = "0"

    ''' <summary>
    ''' 1：個口数で分割する
    ''' </summary>
    Public Const YOTEI_IS_DIVIDE_FILE = "1"

    ''' <summary>
    ''' 0:ファイルにセットされている出荷日を採用する
    ''' </summary>
    Public Const SYUKA_DATE_SET_NOTNULL = "0"

    ''' <summary>
    ''' 1:取込日を出荷日に採用する
    ''' </summary>
    Public Const SYUKA_DATE_SET_TORIKOMI_DATE = "1"

    ''' <summary>
    ''' 0:レーザープリンタ
    ''' </summary>
    Public Const USE_PRINTER_TYPE_LASER = "0"

    ''' <summary>
    ''' 1:サーマルプリンタ
    ''' </summary>
    Public Const USE_PRINTER_TYPE_THERMAL = "1"

    ''' <summary>
    ''' 0:届け予定日にセットなし
    ''' </summary>
    Public Const OTODOKE_YOTEI_DATE_SET_NULL = "0"

    ''' <summary>
    ''' 1:最短届け予定日をセット
    ''' </summary>
    Public Const OTODOKE_YOTEI_DATE_SET_SAITAN = "1"

    ''' <summary>
    ''' 0:受付日付印字で出荷日を印字
    ''' </summary>
    Public Const UKETUKEBI_INJI_SYUKA_DATE = "0"

    ''' <summary>
    ''' 1:受付日付印字で出力日を印字
    ''' </summary>
    Public Const UKETUKEBI_INJI_PRINT_DATE = "1"

    ''' <summary>
    ''' 0:届け予定日の有効、無効をチェックしない
    ''' </summary>
    Public Const OTODOKE_YOTEI_DATE_CHK_NOCHK = "0"

    ''' <summary>
    ''' 1:届け予定日の有効、無効をチェックする
    ''' </summary>
    Public Const OTODOKE_YOTEI_DATE_CHK_DOCHK = "1"

    ''' <summary>未使用</summary>
    Public Const NOT_USE_YUBIN7 = "0"

    ''' <summary>使用</summary>
    Public Const USE_YUBIN7 = "1"

    ''' <summary>昇順</summary>
    Public Const OKURIJO_SORT_ITEM_ASC = "ASC"

    ''' <summary>降順</summary>
    Public Const OKURIJO_SORT_ITEM_DESC = "DESC"

    ''' <summary>非B2オフラインデータ</summary>
    Public Const NOT_B2_OFFLINE_DATA As String = "0"

    ''' <summary>B2オフラインデータ</summary>
    Public Const B2_OFFLINE_DATA As String = "1"

    ''' <summary>非B2オフラインデータ(99,2連版)</summary>
    Public Const NOT_B2_OFFLINE_DATA_992 As String = "2"

End Class
End Namespace
