Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' 用紙サイズ、給紙方法の決め方です。PrinterDefaultはプリンタの既定、Programはプログラムの指定、UserSelectは利用者の選択を使います。
    ''' </summary>
    Public Enum PrintSettingType
        ''' <summary>
        ''' Whenever Program or UserSelect finds no match, PrintDialogEx falls back to the printer
        ''' default. Only UserSelect leaves the combo editable.
        ''' </summary>
        PrinterDefault
        Program
        UserSelect
    End Enum
End Namespace
