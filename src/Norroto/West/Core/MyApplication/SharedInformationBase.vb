Imports Norroto.West.Core.Utility

Namespace Norroto.West.Core.MyApplication
    ''' <summary>
    ''' アプリケーション全体で共有する情報の基底クラスです。
    ''' </summary>
    Public Class SharedInformationBase

        ''' <summary>
        ''' Starts with a backslash because it is appended directly to GetUserSettingPath, which
        ''' ends without a separator.
        ''' </summary>
        Public Const CONTROL_VALUE_FILE As String = "\ControlValueManagement.xml"

        ''' <summary>
        ''' Nothing until a handler is assigned, meaning no handler is attached to either
        ''' unhandled-exception event.
        ''' </summary>
        Private _myExHandler As Errors.ExceptionHandler = Nothing

        ''' <summary>
        ''' 捕捉されなかった例外を処理するハンドラです。
        ''' 設定するとApplication.ThreadExceptionとAppDomain.UnhandledExceptionに接続されます。
        ''' </summary>
        Public Property MyExHandler As Errors.ExceptionHandler
            Get
                Return _myExHandler
            End Get
            Set(value As Errors.ExceptionHandler)
                ' Detach the previous handler first. Without this, replacing the handler, or
                ' assigning the same instance again, would leave two subscriptions on these
                ' process-wide events.
                If _myExHandler IsNot Nothing Then
                    RemoveHandler Application.ThreadException, AddressOf _myExHandler.OnThreadException
                    RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf _myExHandler.OnUnhandledException
                End If
                _myExHandler = value
                ' Assigning Nothing only detaches, so after that no custom handler receives
                ' unhandled exceptions.
                If value IsNot Nothing Then
                    AddHandler Application.ThreadException, AddressOf value.OnThreadException
                    AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf value.OnUnhandledException
                End If
            End Set
        End Property

        ''' <summary>
        ''' アプリケーションのデータを保存するルートフォルダです。
        ''' </summary>
        Public Overridable Function GetAppDataRoot() As String
            ' Overridable: a subclass that returns another root also moves the UserSetting folder
            ' and the control value file, because both are derived from this value.
            Return SharedApplication.GetSpFolderLocalApplicationData()
        End Function

        ''' <summary>
        ''' ユーザー設定を保存するフォルダです。
        ''' </summary>
        Public Overridable Function GetUserSettingPath() As String
            ' Plain concatenation, because GetAppDataRoot returns a folder without a trailing
            ' separator.
            Return GetAppDataRoot() & "\UserSetting"
        End Function

        ''' <summary>
        ''' コントロールの入力値を保存するXMLファイルのパスです。
        ''' </summary>
        Public ReadOnly Property ControlValueManagementPath As String
            Get
                ' Example: with a root of <root>, this yields
                ' <root>\UserSetting\ControlValueManagement.xml. The folder is not created here.
                Return GetUserSettingPath() & CONTROL_VALUE_FILE
            End Get
        End Property

    End Class
End Namespace
