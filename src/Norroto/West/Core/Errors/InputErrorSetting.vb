Imports System.ComponentModel
Imports Norroto.West.Core.EnumType

Namespace Norroto.West.Core.Errors
    ''' <summary>
    ''' コントロールの自動エラーチェックの設定です。
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class InputErrorSetting

        ''' <summary>
        ''' 自動エラーチェックの実行モードです。
        ''' </summary>
        <DefaultValue(GetType(ControlErrorCheckMode), "AllCheck")> _
        Public Property RunErrorCheck() As ControlErrorCheckMode = ControlErrorCheckMode.AllCheck

        ''' <summary>
        ''' [ Visible=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        <DefaultValue(False)> _
        Public Property IsErrorCheckForHide() As Boolean

        ''' <summary>
        ''' [ Enabled=False ]の場合に自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        <DefaultValue(False)> _
        Public Property IsErrorCheckForDisabled() As Boolean

        ''' <summary>
        ''' [ ReadOnly=True ]の場合に自動エラーチェックを実行する場合はTrueを設定してください
        ''' </summary>
        <DefaultValue(False)> _
        Public Property IsErrorCheckForReadOnly() As Boolean

        ''' <summary>
        ''' An empty string leaves the summary text of this expandable row blank. The four settings
        ''' show as child rows through ExpandableObjectConverter, and each DefaultValue matches its
        ''' initializer, so the designer serializes only the settings that were changed.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ""
        End Function
    End Class
End Namespace
