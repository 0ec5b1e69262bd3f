Namespace Norroto.West.Core.Forms

Partial Class FormExBase
    Inherits Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Me._myErrProvider IsNot Nothing Then
                    Me._myErrProvider.Dispose()
                End If

                If Me._errorToolTip IsNot Nothing Then
                    Me._errorToolTip.Dispose()
                End If
                Me._myErrFocusControl = Nothing
            End If

        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

End Namespace
