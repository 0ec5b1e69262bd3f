Imports System.ComponentModel

Namespace Norroto.West.Core.Errors
    ''' <summary>
    ''' コントロール独自のエラープロバイダの表示方法を保持するクラスです。
    ''' 各コントロールはこの設定をErrorProviderExBase.SetErrorへ渡します。
    ''' </summary>
    <TypeConverter(GetType(ExpandableObjectConverter))> _
    Public Class InputErrorProviderSetting

        ''' <summary>
        ''' An empty string keeps the property grid from showing the type name beside this
        ''' expandable entry.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return ""
        End Function
    End Class
End Namespace
