' Guesses the text encoding of a file or byte array with MLang's
' IMultiLanguage2.DetectInputCodepage. It returns the .NET Encoding for the single best candidate,
' or Nothing when there is no input or no result.
Imports MultiLanguage

Namespace CalviRex.Utility
    Public Class CharacterSetUtility
        Public Shared Function DetectFileEncoding(ByVal filePath As String) As System.Text.Encoding
            Dim bytes As Byte() = System.IO.File.ReadAllBytes(filePath)
            Return DetectEncoding(bytes)
        End Function

        Public Shared Function DetectEncoding(ByVal bytes As Byte()) As System.Text.Encoding
            ' Empty input returns Nothing before any COM object is created.
            If bytes.Length = 0 Then Return Nothing

            ' IMultiLanguage.DetectInputCodepage() にわたす byte 配列の長さを 256 以上にする
            If bytes.Length < 256 Then
                ' Repeats the input until it passes 256 bytes. With 100 bytes, n = 256 \ 100 + 1 =
                ' 3, which gives a 300-byte buffer of three copies. A single byte gives n = 257.
                Dim n As Integer = (256 \ bytes.Length) + 1
                Dim bytes2 As Byte() = New Byte((n * bytes.Length) - 1) {}

                Dim imax As Integer = n - 1
                For i As Integer = 0 To imax
                    Array.Copy(bytes, 0, bytes2, bytes.Length * i, bytes.Length)
                Next
                bytes = bytes2
            End If

            ' The CLR allows casting between Byte() and SByte() through Object, so this
            ' reinterprets the same array without copying.
            Dim bytes_ As SByte() = DirectCast(CObj(bytes), SByte())

            Dim mlang As IMultiLanguage2 = New CMultiLanguageClass
            If mlang Is Nothing Then Return Nothing

            Dim est_count As Integer = 1
            Dim est As tagDetectEncodingInfo() = New tagDetectEncodingInfo(est_count - 1) {}
            Dim enc As System.Text.Encoding = Nothing
            Dim bc As Integer = bytes_.Length

            Try
                ' Passing bytes_(0) by reference hands the COM call the start of the array.
                ' est_count goes in as capacity 1 and comes back as the number of candidates
                ' found.
                mlang.DetectInputCodepage(0, 0, bytes_(0), bc, est(0), est_count)
                If 0 < est_count Then
                    enc = System.Text.Encoding.GetEncoding(CInt(est(0).nCodePage))
                End If

            Finally
                ' Runs even if GetEncoding throws for a code page .NET cannot map, so the COM
                ' object is always released.
                If System.Runtime.InteropServices.Marshal.IsComObject(mlang) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(mlang)
            End Try

            Return enc
        End Function
    End Class
End Namespace
