Imports System.Xml.Serialization

Namespace Norroto.West.Core.Print
    ''' <summary>
    ''' アクセスキーごとに保存するプリンタの設定です(XMLシリアライズ)。用紙と給紙方法はRawKindと名前で保持します。
    ''' </summary>
    Public Class PrintSettingEx
        ''' <summary>
        ''' The strings start as "", so a fresh object holds no Nothing for PrintDialogEx to
        ''' compare.
        ''' </summary>
        Public Property MyPrinterName As String = ""
        ''' <summary>
        ''' Stores the RawKind, not the PaperKind. PrintDialogEx restores a saved paper only when
        ''' this value and MyPaperSizeName both match a listed paper.
        ''' </summary>
        Public Property MyPaperSize As Integer
        Public Property MyPaperSizeName As String = ""
        ''' <summary>
        ''' Same scheme as the paper size: RawKind plus MyPaperSourceName.
        ''' </summary>
        Public Property MyPaperSource As Integer
        Public Property MyPaperSourceName As String = ""
        ''' <summary>横向きの場合はTrueです。</summary>
        Public Property MyPaperOrientation As Boolean
        ''' <summary>左右の印字位置の補正(1/100インチ)です。</summary>
        Public Property JustifyLeftRight As Integer
        ''' <summary>上下の印字位置の補正(1/100インチ)です。</summary>
        Public Property JustifyTopBottom As Integer
        ''' <summary>読み込みが完了している場合はTrueです(保存しません)。</summary>
        <XmlIgnore()> _
        Public Property IsReadComplete As Boolean
    End Class
End Namespace
