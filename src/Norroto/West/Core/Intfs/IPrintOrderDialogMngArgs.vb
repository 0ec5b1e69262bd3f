Imports Norroto.West.Core.Print

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' 印刷指示ダイアログから印刷を実行させるインターフェースです。
    ''' </summary>
    Public Interface IPrintOrderDialogMngArgs
        ''' <summary>
        ''' PrintOrderDialog calls this from its print button. True closes the dialog with
        ''' DialogResult.OK, and False leaves it open.
        ''' </summary>
        Function PrintForDialog(ByVal setting As PrintOrderSetting) As Boolean
    End Interface
End Namespace
