' Holds application-wide state for this program on top of SharedInformationBase: the exception
' handler, a management master entity, and Oracle logon values. It also builds the local
' application data paths that other code uses. Each path is the result of GetAppDataRoot with
' fixed constants appended. Every directory constant carries its own leading backslash, so joining
' them never needs an extra separator. Any override of GetAppDataRoot moves every derived path
' with it.
Imports Norroto.West.Core
Imports Norroto.West.Core.MyApplication

Namespace CalviRex.MyApplication

    Public Class SharedInformation : Inherits SharedInformationBase

#Region "メンバー"
        ''' <summary>
        ''' Backing field for the shadowing MyExHandler property. Its setter also writes the base
        ''' property, so both stay in step.
        ''' </summary>
        Private _myExHandler As Errors.ExceptionHandlerEx = Nothing
        ''' <summary>
        ''' Starts as Nothing and is returned as is until a caller assigns it through MyKanriEntity.
        ''' </summary>
        Private _myKanriEntity As Entity.BoundaryEntity.BnEntity804 = Nothing
#End Region

#Region "定数"
        Public Const APP_DATA_COMPANY As String = "\GaldenexSystem"
        Public Const APP_DATA_SYSTEM As String = "\SlipPrintSystem"
        Public Const APP_DATA_USER_SETTING As String = "\UserSetting"

        ''' <summary>
        ''' Each part carries its own leading backslash, so this joins to
        ''' "\GaldenexSystem\SlipPrintSystem\UserSetting", a fragment relative to the local
        ''' application data folder.
        ''' </summary>
        Public Const USER_SETTING_DIR As String = APP_DATA_COMPANY & APP_DATA_SYSTEM & APP_DATA_USER_SETTING

        ''' <summary>
        ''' Unlike the directory constant, the file name has no leading backslash, so
        ''' GetCsvImpWorkFilePath inserts one between them.
        ''' </summary>
        Public Const APP_CSV_WORK_DIR As String = "\CsvWork"
        Public Const APP_CSV_WORK_FILE As String = "Import_CsvWork.csv"

        ''' <summary>
        ''' Both work directory constants lead with a backslash, and their getters add a trailing
        ''' one.
        ''' </summary>
        Public Const BARCODE_IMAGE_WORK_DIR As String = "\BarCodeImage"
        Public Const MASTERPACK_WORK_DIR As String = "\MasterPack"
#End Region

        ''' <summary>例外処理用ハンドラー</summary>
        Public Overloads Property MyExHandler As Errors.ExceptionHandlerEx
            Get
                Return Me._myExHandler
            End Get
            Set(value As Errors.ExceptionHandlerEx)
                Me._myExHandler = value
                ' The property is declared Overloads and shadows the base one, so code that holds
                ' this object as the base type reads the base property. Writing both keeps those
                ' callers on the same handler.
                MyBase.MyExHandler = value
            End Set
        End Property

        ''' <summary>管理マスターデータ</summary>
        Public Property MyKanriEntity As Entity.BoundaryEntity.BnEntity804
            Get
                Return Me._myKanriEntity
            End Get
            Set(value As Entity.BoundaryEntity.BnEntity804)
                Me._myKanriEntity = value
            End Set
        End Property

        ''' <summary>
        ''' アプリケーションデータ保存パスの取得
        ''' </summary>
        Public Overrides Function GetAppDataRoot() As String

            ' The folder value is joined directly with the constants, which supply every
            ' separator. The result equals the local application data folder followed by the first
            ' two parts of USER_SETTING_DIR.
            Return Norroto.West.Core.Utility.SharedApplication.GetSpFolderLocalApplicationData() & APP_DATA_COMPANY & APP_DATA_SYSTEM

        End Function

        Public Overrides Function GetUserSettingPath() As String
            ' Built on GetAppDataRoot rather than USER_SETTING_DIR, so it follows any override of
            ' the root.
            Return GetAppDataRoot() & APP_DATA_USER_SETTING
        End Function
#Region "ログオン情報"

        ''' <summary>
        ''' These fields start as empty strings, not Nothing, so reading a property before it is set
        ''' yields "".
        ''' </summary>
        Private _oracleUserName As String = ""
        Private _oraclePassWord As String = ""
        Private _oracleSid As String = ""

        ''' <summary>オラクルへのログインユーザー名</summary>
        Public Property OracleUserName As String
            Get
                Return _oracleUserName
            End Get
            Set(value As String)
                _oracleUserName = value
            End Set
        End Property

        ''' <summary>オラクルへのログインパスワード</summary>
        Public Property OraclePassWord As String
            Get
                Return _oraclePassWord
            End Get
            Set(value As String)
                _oraclePassWord = value
            End Set
        End Property

        ''' <summary>オラクルへのロケーション</summary>
        Public Property OracleSid As String
            Get
                Return _oracleSid
            End Get
            Set(value As String)
                _oracleSid = value
            End Set
        End Property
#End Region

#Region "CsvワークFile"
        Public Function GetCsvImpWorkFilePath() As String
            ' For a root R, this gives R & "\CsvWork\Import_CsvWork.csv". Only a string is built;
            ' no directory is checked or created.
            Return GetAppDataRoot() & APP_CSV_WORK_DIR & "\" & APP_CSV_WORK_FILE
        End Function


        Public Function GetBarcodeImageWorkDirPath() As String
            ' Ends with a backslash so callers can append a file name directly, for example R &
            ' "\BarCodeImage\".
            Return GetAppDataRoot() & BARCODE_IMAGE_WORK_DIR & "\"
        End Function

        Public Function GetMasterPackWorkDirPath() As String
            Return GetAppDataRoot() & MASTERPACK_WORK_DIR & "\"
        End Function
#End Region


    End Class

End Namespace
