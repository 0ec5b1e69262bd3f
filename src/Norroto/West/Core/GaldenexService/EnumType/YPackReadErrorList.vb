Namespace Norroto.West.Core.GaldenexService.EnumType
    ''' <summary>
    ''' マスタパックの読み込み結果です。
    ''' </summary>
    Public Enum YPackReadErrorList
        ''' <summary>
        ''' None is the first member, value 0, which matches the initial ErrorType set in
        ''' YPackReadResultEntity.
        ''' </summary>
        None
        FileNotFound
        ExportDirNotFound
        ArchiveFileUnMatch
        ArchiveSameFile
        UserCancel
        ImportFileEmpty
        LengthUnMatch
        IncludedWideChar
        ItemEmpty
        ItemEightNumber
    End Enum
End Namespace
