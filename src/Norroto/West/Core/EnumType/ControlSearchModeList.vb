Namespace Norroto.West.Core.EnumType
    ''' <summary>
    ''' コントロールの検索動作です。
    ''' </summary>
    Public Enum ControlSearchModeList
        ''' <summary>
        ''' None is 0, so an unset field of this type means None.
        ''' </summary>
        None
        UserSearch
        EasySearch
        CalendarSearch
        ''' <summary>
        ''' The open and save members each come in Csv, Txt, All and Org variants, in that order.
        ''' </summary>
        OpenFileSearchForCsv
        OpenFileSearchForTxt
        OpenFileSearchForAll
        OpenFileSearchForOrg
        SaveFileSearchForCsv
        SaveFileSearchForTxt
        SaveFileSearchForAll
        SaveFileSearchForOrg
        FolderBrowserSearchForRaed
        FolderBrowserSearchForWrite
        FolderBrowserSearchForOrg
    End Enum
End Namespace
