Imports Norroto.West.Core.GaldenexService.Intfs
Imports Norroto.West.Core.Utility

Namespace Norroto.West.Core.GaldenexService
    ''' <summary>
    ''' マスタパックのレコードを検索する共通処理です。
    ''' </summary>
    Public Class YtcMasterPack

        ''' <summary>
        ''' 基準日(yyyy/MM/dd または yyyyMMdd)に適用されているレコード(適用開始日が基準日以前で最も新しいもの)を返します。
        ''' 該当がない場合はNothingです。
        ''' </summary>
        Public Shared Function RaedTimeEntity(Of T As IYPackTimeEntity)(ByVal entitys As List(Of T), ByVal baseDate As String) As T
            ' Both the base date and every AcceptDate go through SharedDate.ConvertDate, so the
            ' two text forms compare as dates.
            Dim target As Date = SharedDate.ConvertDate(baseDate)
            ' Keeps records whose start is on or before the base date and takes the newest. For
            ' example, records starting on day 1 and day 10 with a base date of day 5 return the
            ' day-1 record. Ties keep list order, because OrderByDescending is stable. No match
            ' gives the default of T, and a Nothing list throws.
            Return entitys.Where(Function(x) SharedDate.ConvertDate(x.AcceptDate) <= target) _
                          .OrderByDescending(Function(x) SharedDate.ConvertDate(x.AcceptDate)) _
                          .FirstOrDefault()
        End Function

    End Class
End Namespace
