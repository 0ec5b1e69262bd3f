' Groups the fixed strings for the Zengin data link: names for an executable, its error and status
' text files and an XML settings file, plus a registry key and value name. All are plain
' constants, so callers combine and compare them and nothing here is computed.
Namespace CalviRex.Consts.AppSetting
Public Class Zengin
    ''' <summary>処理区分</summary>
    ''' <remarks>設定：０</remarks>
    Public Const SYORI_KBN_SYOTEI As String = "0"
    ''' <summary>実行ファイル</summary>
    Public Const EXE_NAME As String = "ZTPAGTSH.EXE"
    ''' <summary>エラーファイル</summary>
    Public Const ERR_FILE_NAME As String = "Errinfo.TXT"
    ''' <summary>ステータスファイル</summary>
    Public Const STAT_FILE_NAME As String = "ZTPAGTRC.TXT"
    ''' <summary>全銀データ作成連携用　設定ファイル</summary>
    Public Const SETTING_FILE_NAME As String = "Zengin.xml"
    ''' <summary>レジストリキー名</summary>
    Public Const REG_KEY_NAME As String = "SOFTWARE\CJS\ZGTCP"
    ''' <summary>レジストリ値名</summary>
    Public Const REG_VAL_NAME As String = "SystemInstallPath"
End Class
End Namespace
