' Stand-in for the COM interop of Windows' MLang (IMultiLanguage2, CMultiLanguageClass,
' tagDetectEncodingInfo), which can't be had here. Only the members that
' CalviRex.Utility.CharacterSetUtility calls; the detection is handed to the NuGet package UTF.Unknown.
Imports System.Runtime.CompilerServices
Imports UtfUnknown

Namespace MultiLanguage
    ''' <summary>
    ''' 文字コードの判定結果です。
    ''' </summary>
    Public Structure tagDetectEncodingInfo
        Public nCodePage As UInteger
    End Structure

    Public Interface IMultiLanguage2
        ''' <summary>
        ''' srcStrから始まるsrcSizeバイトの文字コードを判定し、最大scores件の結果をencodingから始まる領域に書き込みます。
        ''' scoresには書き込んだ件数が返ります。
        ''' </summary>
        Sub DetectInputCodepage(ByVal flag As UInteger, ByVal prefWinCodePage As UInteger, ByRef srcStr As SByte, ByRef srcSize As Integer, ByRef encoding As tagDetectEncodingInfo, ByRef scores As Integer)
    End Interface

    Public Class CMultiLanguageClass
        Implements IMultiLanguage2

        Public Sub DetectInputCodepage(ByVal flag As UInteger, ByVal prefWinCodePage As UInteger, ByRef srcStr As SByte, ByRef srcSize As Integer, ByRef encoding As tagDetectEncodingInfo, ByRef scores As Integer) Implements IMultiLanguage2.DetectInputCodepage
            Dim bytes(srcSize - 1) As Byte
            For i As Integer = 0 To srcSize - 1
                bytes(i) = CByte(Unsafe.Add(srcStr, i) And &HFF)
            Next
            Dim result = CharsetDetector.DetectFromBytes(bytes)
            Dim found As Integer = 0
            For Each detail In result.Details
                If found >= scores Then Exit For
                If detail.Encoding Is Nothing Then Continue For
                Dim info As New tagDetectEncodingInfo
                info.nCodePage = CUInt(detail.Encoding.CodePage)
                Unsafe.Add(encoding, found) = info
                found += 1
            Next
            scores = found
        End Sub
    End Class
End Namespace
