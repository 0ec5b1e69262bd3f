Imports System.IO

Namespace Norroto.West.Core.Archive
    ''' <summary>
    ''' LHA形式の圧縮ファイルの一覧と解凍を行うクラスです。処理はlhaコマンド(lhasa)に渡します。
    ''' </summary>
    Public Class ArchiveUnlha

        ''' <summary>
        ''' Filled only by ReadFileList, and UnCompress looks up the stored spelling of a name here,
        ''' so while it is empty UnCompress passes the requested name to lha unchanged.
        ''' </summary>
        Private _readFileNames As New List(Of String)

        ''' <summary>
        ''' 対象の圧縮ファイルです。
        ''' </summary>
        Public Property ArcFileName As String = ""

        ''' <summary>
        ''' ReadFileListで読み込んだ格納ファイル名の一覧です。
        ''' </summary>
        Public ReadOnly Property ReadFileNames As List(Of String)
            Get
                ' Returns the live list, not a copy. ReadFileList replaces the instance, so a
                ' reference taken before that call keeps the older names.
                Return _readFileNames
            End Get
        End Property

        ''' <summary>
        ''' 圧縮ファイルの格納ファイル名を読み込みます。
        ''' </summary>
        Public Sub ReadFileList()
            ' A new list on each call, so names from an earlier archive never carry over, and the
            ' list is left empty if the listing throws.
            _readFileNames = New List(Of String)
            Dim output = RunLha("l", ArcFileName)
            ' 一覧は罫線(----)に挟まれた行で、最後の列がファイル名です。
            Dim inList As Boolean = False
            For Each line In output.Split({vbLf}, StringSplitOptions.None)
                Dim text = line.TrimEnd(ControlChars.Cr)
                ' The first dashed rule opens the entry block and the second ends the loop, so
                ' footer lines after it are ignored; with no rule at all, nothing is collected.
                If text.StartsWith("----") Then
                    If inList Then Exit For
                    inList = True
                    Continue For
                End If
                If inList AndAlso text.Trim().Length > 0 Then
                    ' Empty entries are dropped so runs of spaces count as one gap, and the last
                    ' part is kept: a row ending in "  data.bin" yields "data.bin".
                    Dim parts = text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                    _readFileNames.Add(parts(parts.Length - 1))
                End If
            Next
        End Sub

        ''' <summary>
        ''' 格納ファイルを1つ、指定したフォルダに上書きで解凍します。
        ''' </summary>
        Public Sub UnCompress(ByVal expDirectory As String, ByVal fileName As String)
            ' 格納名は大文字小文字を区別せずに探し、格納されている名前で取り出します。
            Dim entry = _readFileNames.FirstOrDefault(Function(x) String.Equals(x, fileName, StringComparison.OrdinalIgnoreCase))
            ' A name missing from the list, including when ReadFileList was never called, is
            ' passed to lha as given.
            If entry Is Nothing Then entry = fileName
            ' The command letters and options, with expDirectory appended after "w=", travel as
            ' one quoted argument; the archive and the entry follow as separate arguments.
            RunLha("xfw=" & expDirectory, ArcFileName, entry)
            Dim extracted = Path.Combine(expDirectory, entry)
            Dim wanted = Path.Combine(expDirectory, fileName)
            ' When the stored spelling differs from the requested one, e.g. stored "README.TXT"
            ' asked for as "readme.txt", the file is copied to the requested name and the
            ' extracted copy is deleted, so the caller finds it under the name it passed.
            If extracted <> wanted AndAlso File.Exists(extracted) Then
                File.Copy(extracted, wanted, True)
                File.Delete(extracted)
            End If
        End Sub

        Private Shared Function RunLha(ByVal ParamArray args As String()) As String
            Dim psi As New ProcessStartInfo("lha")
            ' Each argument is wrapped in double quotes, with embedded quotes escaped by a
            ' backslash, so a path with spaces such as C:\a b stays a single argument.
            psi.Arguments = String.Join(" ", args.Select(Function(a) """" & a.Replace("""", "\""") & """"))
            psi.UseShellExecute = False
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            psi.CreateNoWindow = True
            Using p = Process.Start(psi)
                Dim output = p.StandardOutput.ReadToEnd()
                Dim err = p.StandardError.ReadToEnd()
                ' WaitForExit follows both reads, so the process has ended and ExitCode is valid
                ' when it is checked.
                p.WaitForExit()
                ' Any nonzero exit status becomes an IOException that carries lha's stderr text,
                ' and output is returned only on success.
                If p.ExitCode <> 0 Then
                    Throw New IOException("lhaの実行に失敗しました。" & err)
                End If
                Return output
            End Using
        End Function

    End Class
End Namespace
