Namespace Norroto.West.Core.GaldenexService

    ''' <summary>
    ''' サービスレベル毎の配達可能日数を管理する
    ''' </summary>
    ''' <typeparam name="dayType"></typeparam>
    ''' <remarks></remarks>
    Public Class YPackServiceLevel(Of dayType)

        ''' <summary>
        ''' Keys use the default ordinal, case-sensitive comparer and must match the master
        ''' ServiceLevel text exactly; "03" and "3" are different keys.
        ''' </summary>
        Private _serviceLevels As New Dictionary(Of String, dayType)

        ''' <summary>
        ''' サービスレベル管理にサービスキーを追加する
        ''' </summary>
        ''' <param name="key"></param>
        ''' <param name="day"></param>
        ''' <remarks></remarks>
        Public Sub AddServiceLevel(ByVal key As String, ByVal day As dayType)
            ' Dictionary.Add throws ArgumentException on a duplicate key and ArgumentNullException
            ' on Nothing.
            _serviceLevels.Add(key, day)
        End Sub
        ''' <summary>
        ''' 指定されたサービスキーが存在する場合はサービスキーより取得された日数を[ 例外発生 ]し返します
        ''' </summary>
        ''' <param name="key"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDay(ByVal key As String) As dayType
            ' A missing key throws BaseException; IsDay or the overload with a default avoids
            ' that.
            If Me.IsDay(key) = False Then
                Throw New Norroto.West.Core.Exceptions.BaseException(String.Format("指定されたサービスレベルキー{0}に該当する配達可能日数が取得できませんでした", key), False)
            End If
            Return _serviceLevels(key)
        End Function
        ''' <summary>
        ''' 指定されたサービスキーが存在する場合はサービスキーより取得された日数を[ デフォルト値 ]を設定し返します
        ''' </summary>
        ''' <param name="key"></param>
        ''' <param name="defValue"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDay(ByVal key As String, ByVal defValue As dayType) As dayType
            If Me.IsDay(key) = False Then
                Return defValue
            End If
            Return _serviceLevels(key)
        End Function
        ''' <summary>
        ''' 指定サービスレベルが存在する場合はTrueを返します
        ''' </summary>
        ''' <param name="key"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function IsDay(ByVal key As String) As Boolean
            Return _serviceLevels.ContainsKey(key)
        End Function

    End Class

End Namespace
