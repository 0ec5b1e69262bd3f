Namespace Norroto.West.Core.Forms
    ''' <summary>
    ''' フレームワークのカレンダーコントロールの基底クラスです。
    ''' </summary>
    Public Class MonthCalendarExBase
        Inherits MonthCalendar
    End Class
End Namespace
