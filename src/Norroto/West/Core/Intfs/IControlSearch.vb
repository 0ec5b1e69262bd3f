Imports Norroto.West.Core.Forms
Imports Norroto.West.Core.EnumType

Namespace Norroto.West.Core.Intfs
    ''' <summary>
    ''' 検索機能を持つコントロールのインターフェースです。
    ''' </summary>
    Public Interface IControlSearch
        ''' <summary>
        ''' ControlSearching lets handlers supply dialogs or a data source, ControlSearched reports
        ''' the EasySearchWindowParams, and UserControlSearch carries no data.
        ''' </summary>
        Event ControlSearching(ByVal sender As Object, ByVal e As ControlSearchingEventArgs)
        Event ControlSearched(ByVal sender As Object, ByVal e As ControlSearchedEventArgs)
        Event UserControlSearch(ByVal sender As Object, ByVal e As UserControlSearchEventArgs)
        Property ControlSearchMode() As ControlSearchModeList
        ReadOnly Property EasySearchParams() As EasySearchWindowParams
        Sub ControlSearchExcute()
        ''' <summary>
        ''' Takes a LabelExBase; what is attached to it is left to each implementer.
        ''' </summary>
        Sub SearchIconClickAddHandler(ByVal ctl As LabelExBase)
    End Interface
End Namespace
