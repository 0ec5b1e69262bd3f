Namespace Norroto.West.Core.GaldenexService.Intfs
    ''' <summary>
    ''' 郵便番号対応仕分マスタ(YMSTPOST.DAT)の1レコードです。
    ''' </summary>
    Public Interface IYPackPostEntity
        ''' <summary>
        ''' Every member is a String, so codes and dates stay in their text form; callers convert
        ''' them where needed.
        ''' </summary>
        Property RecordKbn As String
        Property KeyCode As String
        Property SiwakeCodeTq As String
        Property SiwakeCodeMl As String
        Property AcceptDate As String
        Property Kbn As String
        Property Filler As String
        Property CreateDate As String
    End Interface
End Namespace
