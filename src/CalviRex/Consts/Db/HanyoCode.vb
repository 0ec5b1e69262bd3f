' Gathers named string constants, one per entry, so callers refer to each entry by constant rather
' than by a typed literal. At runtime only each value matters, not the identifier. Most values
' repeat their identifier exactly, and the few that do not are marked below. Constants that share
' a prefix, or a numbered suffix with a matching _LIST key, form one group.
Namespace CalviRex.Consts.Db
Public Class HanyoCode
    Public Const HATTEN_INFO = "HATTEN_INFO"
    Public Const NHS_KEISYO = "NHS_KEISYO"
    Public Const CMS_KEISYO = "CMS_KEISYO"
    Public Const SERVICE_LEVEL = "SERVICE_LEVEL"
    ''' <summary>
    ''' This key shares its stem with the NohinSiteiTimeKbn class. Likewise COOL_KBN,
    ''' OKURIJO_SYUBETU, INPUT_TYPE, SAIBAN_UNIT and the COLLECT_SIHARAI_METHOD_ and KOGUCHI_PRINT_
    ''' keys match classes of this namespace by name.
    ''' </summary>
    Public Const NOHIN_SITEI_TIME_KBN = "NOHIN_SITEI_TIME_KBN"
    ''' <summary>
    ''' Identifier and value differ here: the value is "HENKAN_TBL_NIATSUKAI", so a text search for
    ''' the value will not find code that uses NIATUKAI.
    ''' </summary>
    Public Const NIATUKAI = "HENKAN_TBL_NIATSUKAI"
    ''' <summary>
    ''' Identifier and value differ: the value is "SIZE_CD_TABLE", not "SIZE_CODE".
    ''' </summary>
    Public Const SIZE_CODE = "SIZE_CD_TABLE"
    Public Const UNCHIN_SKS_CODE = "UNCHIN_SKS_CODE"
    ''' <summary>
    ''' Identifier and value differ: the value carries a HENKAN_TBL_ prefix that the identifier
    ''' lacks.
    ''' </summary>
    Public Const HENKAN_SITEI_TIME = "HENKAN_TBL_SITEI_TIME"
    Public Const OKURIJO_SYUBETU = "OKURIJO_SYUBETU"
    Public Const COOL_KBN = "COOL_KBN"
    ''' <summary>
    ''' B2_ACCOUNT, B2_PASSWORD and B2_URL hold only key names; no account data is stored in this
    ''' class.
    ''' </summary>
    Public Const B2_ACCOUNT = "B2_ACCOUNT"
    Public Const B2_PASSWORD = "B2_PASSWORD"
    Public Const B2_URL = "B2_URL"
    Public Const HAKOZUMI_HOJI_DATE = "HAKOZUMI_HOJI_DATE"
    Public Const MIHAKO_HOJI_DATE = "MIHAKO_HOJI_DATE"
    Public Const SHOHIN_SIZE_SET = "SHOHIN_SIZE_SET"
    Public Const SHOHIN_SIZE_LIST = "SHOHIN_SIZE_LIST"
    Public Const SYOHIZEI = "SYOHIZEI"
    Public Const RIREKI_SHOW_COUNT = "RIREKI_SHOW_COUNT"
    ''' <summary>
    ''' Several keys share names or stems with code constants in MKanriEntityItem, such as
    ''' B2_ONLINE, B2_OFFLINE_DATA, USE_YUBIN7, OKURIJO_SAIBAN_, SYUKA_DATE_SET_ and
    ''' USE_PRINTER_TYPE_. Those constants hold short codes such as "1", while the ones here hold
    ''' key strings.
    ''' </summary>
    Public Const B2_ONLINE = "B2_ONLINE"
    Public Const OKURIJO_SAIBAN = "OKURIJO_SAIBAN"
    Public Const SYUKA_DATE_SET = "SYUKA_DATE_SET"
    Public Const UKETUKEBI_INJI = "UKETUKEBI_INJI"
    Public Const USE_PRINTER_TYPE = "USE_PRINTER_TYPE"
    Public Const OTODOKE_YOTEI_DATE_CHK = "OTODOKE_YOTEI_DATE_CHK"
    Public Const OTODOKE_YOTEI_DATE_SET = "OTODOKE_YOTEI_DATE_SET"
    Public Const IMPORT_PATTERN = "IMPORT_PATTERN"
    Public Const OKURIJO_TYPE_LASER = "OKURIJO_TYPE_LASER"
    Public Const OKURIJO_TYPE_THERMAL = "OKURIJO_TYPE_THERMAL"
    Public Const REPORT_CLASS_NAME_LIST = "REPORT_CLASS_NAME_LIST"
    ''' <summary>
    ''' The numbered keys 1 to 3 are followed by a single _LIST key. The SEARCH_KEY group below
    ''' follows the same pattern with five numbers.
    ''' </summary>
    Public Const OKURIJO_SORT_ITEM1 = "OKURIJO_SORT_ITEM1"
    Public Const OKURIJO_SORT_ITEM2 = "OKURIJO_SORT_ITEM2"
    Public Const OKURIJO_SORT_ITEM3 = "OKURIJO_SORT_ITEM3"
    Public Const OKURIJO_SORT_ITEM_LIST = "OKURIJO_SORT_ITEM_LIST"
    Public Const MAIL_SORT_ITEM1 = "MAIL_SORT_ITEM1"
    Public Const MAIL_SORT_ITEM2 = "MAIL_SORT_ITEM2"
    Public Const MAIL_SORT_ITEM3 = "MAIL_SORT_ITEM3"
    Public Const MAIL_SORT_ITEM_LIST = "OKURIJO_SORT_ITEM_LIST"
    Public Const COLLECT_SIHARAI_METHOD_SET = "COLLECT_SIHARAI_METHOD_SET"
    Public Const COLLECT_SIHARAI_METHOD_LIST = "COLLECT_SIHARAI_METHOD_LIST"
    Public Const SYSTEM_PASSWORD = "SYSTEM_PASSWORD"
    Public Const DIVIDE_SYUKA_YOTEI_FILE = "DIVIDE_SYUKA_YOTEI_FILE"
    Public Const USE_YUBIN7 = "USE_YUBIN7"
    Public Const SEARCH_KEY1 = "SEARCH_KEY1"
    Public Const SEARCH_KEY2 = "SEARCH_KEY2"
    Public Const SEARCH_KEY3 = "SEARCH_KEY3"
    Public Const SEARCH_KEY4 = "SEARCH_KEY4"
    Public Const SEARCH_KEY5 = "SEARCH_KEY5"
    Public Const SEARCH_KEY_LIST = "SEARCH_KEY_LIST"
    Public Const KINGAKU_DBITEM = "KINGAKU_DBITEM"
    ''' <summary>
    ''' Unlike the sort and search groups, these five numbered keys have no _LIST companion.
    ''' </summary>
    Public Const NOHINSYO_KINGAKU_WAKU1 = "NOHINSYO_KINGAKU_WAKU1"
    Public Const NOHINSYO_KINGAKU_WAKU2 = "NOHINSYO_KINGAKU_WAKU2"
    Public Const NOHINSYO_KINGAKU_WAKU3 = "NOHINSYO_KINGAKU_WAKU3"
    Public Const NOHINSYO_KINGAKU_WAKU4 = "NOHINSYO_KINGAKU_WAKU4"
    Public Const NOHINSYO_KINGAKU_WAKU5 = "NOHINSYO_KINGAKU_WAKU5"
    Public Const B2_SYUKA_DIVIDE_COUNT = "B2_SYUKA_DIVIDE_COUNT"
    Public Const B2_STARTUP_FLG = "B2_STARTUP_FLG"
    Public Const B2_MASTERPACK_LASTUPDATE = "B2_MASTERPACK_LASTUPDATE"
    Public Const DEFAULT_UNCHIN_SKS_CODE = "DEFAULT_UNCHIN_SKS_CODE"
    Public Const B2_REQ_OKURIJOWAKU_NUM = "B2_REQ_OKURIJOWAKU_NUM"
    Public Const B2_REQ_OKURIJOWAKU_PER = "B2_REQ_OKURIJOWAKU_PER"
    Public Const TORIKOMI_UNCHIN_SKS_CODE = "TORIKOMI_UNCHIN_SKS_CODE"
    Public Const SYUKA_EXP_PATTERN_LIST = "SYUKA_EXP_PATTERN_LIST"
    Public Const SYUKA_EXP_PATTERN = "SYUKA_EXP_PATTERN"
    Public Const KURONEKO_MYPAGE_OPEN = "KURONEKO_MYPAGE_OPEN"
    Public Const KURONEKO_MYPAGE_URL = "KURONEKO_MYPAGE_URL"
    Public Const OKURIJOWAKU_CHK_DAY = "OKURIJOWAKU_CHK_DAY"
    Public Const OKURIJOWAKU_CHK_PERCENT = "OKURIJOWAKU_CHK_PERCENT"
    Public Const NOT_SYUKKASHIJIM_READ = "NOT_SYUKKASHIJIM_READ"
    Public Const SAIBAN_UNIT = "SAIBAN_UNIT"
    Public Const INPUT_TYPE = "INPUT_TYPE"
    Public Const KOGUCHI_PRINT_KBN = "KOGUCHI_PRINT_KBN"
    Public Const KOGUCHI_PRINT_SET = "KOGUCHI_PRINT_SET"
    Public Const B2_OFFLINE_DATA = "B2_OFFLINE_DATA"
    Public Const USE_VB_BARCODE = "USE_VB_BARCODE"
    Public Const COLLECT_DELETE_KBN = "COLLECT_DELETE_KBN"
    Public Const NOT_COLLECT_KINGAKU_CHK = "NOT_COLLECT_KINGAKU_CHK"
    Public Const SMAIL_YOTEI_DATE_TABLE = "SMAIL_YOTEI_DATE_TABLE"
    Public Const PRINT_PARALLEL = "PRINT_PARALLEL"
    Public Const USE_TOMEOKI = "USE_TOMEOKI"
    Public Const SYUKAYOTEI_OUTPUT_DEST = "SYUKAYOTEI_OUTPUT_DEST"
    ''' <summary>
    ''' Keys from here through AT_WRITELOG_FLG carry the AT_ prefix, except IMPORT_HISTORY_DATE,
    ''' which sits inside the group without it.
    ''' </summary>
    Public Const AT_IMPORT = "AT_IMPORT"
    Public Const AT_PRINT = "AT_PRINT"
    Public Const AT_TIMER_INTERVAL = "AT_TIMER_INTERVAL"
    Public Const AT_IMPORT_FOLDER = "AT_IMPORT_FOLDER"
    Public Const AT_BK_FOLDER = "AT_BK_FOLDER"
    Public Const AT_ERR_FOLDER = "AT_ERR_FOLDER"
    Public Const AT_IMPORT_PATTERN = "AT_IMPORT_PATTERN"
    Public Const AT_FILE_FORM = "AT_FILE_FORM"
    Public Const AT_TRIGGER_INFO = "AT_TRIGGER_INFO"
    Public Const AT_UNCHIN_SKS_CODE = "AT_UNCHIN_SKS_CODE"
    Public Const AT_FILE_CHECK = "AT_FILE_CHECK"
    Public Const AT_ERR_OUTPUT = "AT_ERR_OUTPUT"
    Public Const AT_DELETE_DATE = "AT_DELETE_DATE"
    Public Const AT_WARNING_IMPORT = "AT_WARNING_IMPORT"
    Public Const AT_IMPORT_UNIT = "AT_IMPORT_UNIT"
    ''' <summary>
    ''' These two _LIST keys pair with AT_FILE_CHECK and AT_IMPORT_UNIT, declared above.
    ''' </summary>
    Public Const AT_FILE_CHECK_LIST = "AT_FILE_CHECK_LIST"
    Public Const AT_IMPORT_UNIT_LIST = "AT_IMPORT_UNIT_LIST"
    Public Const IMPORT_HISTORY_DATE = "IMPORT_HISTORY_DATE"
    Public Const AT_WRITELOG_FLG = "AT_WRITELOG_FLG"
    ''' <summary>
    ''' The TPL_ keys run to the end of this block; PRINTTYPE, PAGEBREAK and PAGEORDER each come as
    ''' a _KEY and _KBN pair.
    ''' </summary>
    Public Const TPL_TORIKOMI_DATE = "TPL_TORIKOMI_DATE"
    Public Const TPL_TORIKOMI_CNT = "TPL_TORIKOMI_CNT"
    Public Const TPL_SYUKKA_DATE = "TPL_SYUKKA_DATE"
    Public Const TPL_OKURIJO_SYUBETSU = "TPL_OKURIJO_SYUBETSU"
    Public Const TPL_COOL_KBN = "TPL_COOL_KBN"
    Public Const TPL_PRINTTYPE_KEY = "TPL_PRINTTYPE_KEY"
    Public Const TPL_PRINTTYPE_KBN = "TPL_PRINTTYPE_KBN"
    Public Const TPL_HINMST_USEFLG = "TPL_HINMST_USEFLG"
    Public Const TPL_PAGEBREAK_KEY = "TPL_PAGEBREAK_KEY"
    Public Const TPL_PAGEORDER_KEY = "TPL_PAGEORDER_KEY"
    Public Const TPL_PAGEBREAK_KBN = "TPL_PAGEBREAK_KBN"
    Public Const TPL_PAGEORDER_KBN = "TPL_PAGEORDER_KBN"
    ''' <summary>請求書発行支援 抽出条件設定</summary>
    Public Const INV_EXTR_CONDI = "INV_EXTR_CONDI"
    ''' <summary>抽出条件のチェック文字色設定</summary>
    Public Const INV_EXTR_CHK = "INV_EXTR_CHK"
    ''' <summary>請求書発行支援－検索条件</summary>
    Public Const INV_SEARCH_CONDI = "INV_SEARCH_CONDI"
    ''' <summary>
    ''' The KNP_ keys share their stems with the KnpKenpinkinouKbn and KnpHimodataKbn classes in
    ''' this namespace.
    ''' </summary>
    Public Const KNP_KENPINKINOU_KBN = "KNP_KENPINKINOU_KBN"
    Public Const KNP_HIMODATA_KBN = "KNP_HIMODATA_KBN"
    Public Const UPGRADER_ENABLE = "UPGRADER_ENABLE"
End Class
End Namespace
