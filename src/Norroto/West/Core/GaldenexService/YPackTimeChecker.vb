' Decides whether a shipment sorted on skDate can be delivered on the requested date oyDate and
' time band oyTime, using the service-level row that RaedTimeEntity picks from the list for
' skDate. The earliest delivery date is skDate plus a day offset taken from that row's
' ServiceLevel. The offset comes either from the optional YPackServiceLevel lookup given to the
' constructor or, without one, from the level read as a number minus one. The result's ResultCode
' is set to each stage's failure code before that stage runs.
Imports Norroto.West.Core.GaldenexService.Intfs
Imports Norroto.West.Core.GaldenexService.Entity
Imports Norroto.West.Core.GaldenexService.EnumType

Namespace Norroto.West.Core.GaldenexService

    ''' <summary>
    ''' 時間帯判定サービスレベルマスタによる配達可能判定
    ''' </summary>
    ''' <typeparam name="dayType"></typeparam>
    ''' <remarks></remarks>
    Public Class YPackTimeChecker(Of dayType)

        ''' <summary>
        ''' This is Nothing when the parameterless constructor is used, which makes CanDelivery use
        ''' the numeric ServiceLevel rule.
        ''' </summary>
        Private _serviceLevel As YPackServiceLevel(Of dayType)

        ''' <summary>
        ''' 時間帯判定サービスレベル管理クラス
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ServiceLevel() As YPackServiceLevel(Of dayType)
            Get
                Return _serviceLevel
            End Get
        End Property

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' No use
        End Sub
        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="sLevel"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal sLevel As YPackServiceLevel(Of dayType))
            _serviceLevel = sLevel
        End Sub

        ''' <summary>
        ''' 指定された配達日・時間帯に配達可能か判定する
        ''' </summary>
        ''' <typeparam name="listType"></typeparam>
        ''' <param name="entitys"></param>
        ''' <param name="skDate"></param>
        ''' <param name="oyDate"></param>
        ''' <param name="oyTime"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CanDelivery(Of listType As IYPackTimeEntity)(ByVal entitys As List(Of listType), ByVal skDate As String, ByVal oyDate As String, ByVal oyTime As String) As CanDeliveryResultEntity(Of listType)
            ' Define CanDeliveryResult & !Unknown Error!
            Dim resultEnt As New CanDeliveryResultEntity(Of listType)
            ' Because each stage presets its own code and message, every early return reports the
            ' stage where checking stopped. MasterNotFound means no row was found for skDate.
            resultEnt.ResultCode = EnumType.CanDeliveryResultList.MasterNotFound
            resultEnt.ErrorMessage = "時間帯判別サービスレベルマスタに該当するデータが存在しません。"

            ' Search Service Level X Delivery Time X Accept Date Record
            Dim entResult As listType = YtcMasterPack.RaedTimeEntity(Of listType)(entitys, skDate)
            ' The result keeps MasterNotFound and TimeEntity stays unset.
            If entResult Is Nothing Then
                ' Not Found Any Entity
                Return resultEnt
            End If
            resultEnt.TimeEntity = entResult

            ' Success Search
            resultEnt.ResultCode = EnumType.CanDeliveryResultList.DayNotFound
            resultEnt.ErrorMessage = "配達可能日数の取得(変換)を行えませんでした。"

            ' Delivery Day ( インターフェース型がintかstring以外であった場合はエラー )
            Dim uDay As dayType
            Dim dDay As Integer
            ' With a lookup, the mapped value is used as the offset as it is, with no subtraction.
            ' dayType can be any type whose ToString parses as an Integer, such as 2 or "2". A
            ' missing key or a non-numeric value returns DayNotFound.
            If Me._serviceLevel IsNot Nothing Then
                ' Use Service Level Manager
                ' マスタより取得したサービスレベルの配達可能日数の取得を行う
                If Me._serviceLevel.IsDay(entResult.ServiceLevel) = False Then
                    Return resultEnt
                End If
                uDay = Me._serviceLevel.GetDay(entResult.ServiceLevel)
                ' 配達可能日数のタイプ(Int or String)をIntへ変換する
                If Integer.TryParse(uDay.ToString, dDay) = False Then
                    Return resultEnt
                End If
            Else
                ' Not Use Service Level Manager
                ' 配達可能日数をデフォルトの規定に変換する
                If Norroto.West.Core.Utility.SharedCheck.IsNumber(entResult.ServiceLevel) = False Then
                    Return resultEnt
                End If
                ' Without a lookup, a ServiceLevel of "03" becomes "3", so dDay is 3 - 1 = 2 and
                ' the earliest date is two days after skDate. "00" trims to "", which is turned
                ' into "0" so the parse succeeds, giving -1.
                Dim uDayString As String = entResult.ServiceLevel.TrimStart("0"c)
                If uDayString = "" Then uDayString = "0"
                ' デフォルトでは配達可能日数は１を除く値となっているため
                ' 計算用変数には１を除く計算を行う
                If Integer.TryParse(uDayString, dDay) = False Then
                    Return resultEnt
                End If
                dDay -= 1
            End If

            ' Get SortingDate & Check SortingDate
            Dim skDateObj As Date = Utility.SharedDate.ConvertDate(skDate)
            Dim okDateObj As Date = skDateObj.AddDays(dDay)
            Dim okDateStr As String = okDateObj.ToString("yyyy/MM/dd")
            resultEnt.DeliverySDate = okDateStr
            Dim okMsg As String = String.Format("最短配達可能日時：{0} {1}。", resultEnt.DeliverySDate, resultEnt.DeliverySTime)
            ' Dates are compared as strings, so the ordering matches the calendar only when oyDate
            ' uses the same zero-padded yyyy/MM/dd form. An earliest date after oyDate returns
            ' DateOver; one before it returns OK without any time check.
            resultEnt.ResultCode = EnumType.CanDeliveryResultList.DateOver
            resultEnt.ErrorMessage = "最短で配達できる日付を超えています。" + okMsg
            ' DeliveryDate < Different
            If okDateStr > oyDate Then
                Return resultEnt
            End If
            ' DeliveryDate > Different
            If okDateStr < oyDate Then
                resultEnt.ResultCode = EnumType.CanDeliveryResultList.OK
                resultEnt.ErrorMessage = ""
                Return resultEnt
            End If

            ' Get DeliveryTime & Check DeliveryTime
            If okDateStr = oyDate Then
                ' On the earliest possible day, DeliveryTimes "99" forbids any requested time
                ' band, so a non-empty oyTime gives TimeSelected while an empty one goes on.
                resultEnt.ResultCode = EnumType.CanDeliveryResultList.TimeSelected
                resultEnt.ErrorMessage = "時間帯の指定は行えません。" + okMsg
                If entResult.DeliveryTimes = "99" AndAlso oyTime <> "" Then
                    ' DeliveryTime Can't Selected
                    Return resultEnt
                End If
                resultEnt.ResultCode = EnumType.CanDeliveryResultList.TimeOver
                resultEnt.ErrorMessage = "最短で配達できる時間帯指定を超えています。" + okMsg
                ' Time bands are also compared as strings. With DeliveryTimes "14", an oyTime of
                ' "12" gives TimeOver, while "16" or an empty oyTime reaches OK.
                If (oyTime <> "") AndAlso (entResult.DeliveryTimes > oyTime) Then
                    ' DeliveryTime can't Service
                    Return resultEnt
                End If
            End If

            ' OK
            resultEnt.ResultCode = EnumType.CanDeliveryResultList.OK
            resultEnt.ErrorMessage = ""
            Return resultEnt
        End Function

    End Class

End Namespace
