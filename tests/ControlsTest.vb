Imports CalviRex.MyApplication

<Collection("Forms")>
Public Class ControlsTest
    Implements IDisposable

    Private ReadOnly _root As String = FormTestHelper.NewDataRoot()
    Private ReadOnly _frm As New ControlsForm

    Public Sub New()
        _frm.SharedInfo = New SharedInformation
        IO.Directory.CreateDirectory(_frm.SharedInfo.GetUserSettingPath())
        _frm.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _frm.Dispose()
    End Sub

    Private Function Errors() As String
        Dim shown = FormTestHelper.WithDialogs(Sub() _frm.MyErrorShow(), Function(f) FormTestHelper.ClickButton(f, "閉じる"))
        Return String.Join("|", shown)
    End Function

    <Fact>
    Public Sub FormCheckListsEveryFailingControl()
        _frm.MyErrorClear()
        Assert.False(_frm.MyErrorCheck(_frm))
        Dim text = Errors()
        Assert.Contains("[ 数量 ]", text)
        Assert.Contains("[ 区分 ]", text)
        Assert.Contains("[ 対象 ]", text)
        Assert.DoesNotContain("[ 日付 ]", text)
    End Sub

End Class
