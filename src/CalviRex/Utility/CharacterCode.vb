' Tells whether a single character lies in the control character code range 0 to 31.
Namespace CalviRex.Utility

    ''' <summary>文字コードユーティリティ</summary>
    Public Class CharacterCode



#Region "制御文字のコード範囲"

        ''' <summary>制御文字かどうかを判定する</summary>
        ''' <param name="chara">判定する文字</param>
        ''' <returns>制御文字の場合True</returns>
        Public Shared Function ExistsControlCharacter(chara As Char) As Boolean

            Dim kanaCode As Integer = Convert.ToInt32(chara)

            ' Only codes 0 to 31 count, so DEL (127) and all higher codes return False.
            If kanaCode >= 0 AndAlso kanaCode <= 31 Then
                Return True

            Else
                Return False
            End If

        End Function


#End Region

    End Class

End Namespace
