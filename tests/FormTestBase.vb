Imports System.IO
Imports CalviRex.MyApplication

''' <summary>
''' A framework form shown for a test, with its own data root; an exception raised in its message
''' loop fails the test.
''' </summary>
Public MustInherit Class FormTestBase(Of TForm As {CalviRex.Forms.FormEx, New})
    Implements IDisposable

    Protected ReadOnly _root As String = FormTestHelper.NewDataRoot()
    Protected ReadOnly _frm As New TForm
    Private ReadOnly _errors As New List(Of Exception)
    Private ReadOnly _onError As Threading.ThreadExceptionEventHandler = Sub(s, e) _errors.Add(e.Exception)

    Protected Sub New()
        AddHandler Application.ThreadException, _onError
        _frm.SharedInfo = New SharedInformation
        Directory.CreateDirectory(_frm.SharedInfo.GetUserSettingPath())
    End Sub

    Protected Sub ShowForm()
        _frm.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _frm.Dispose()
        RemoveHandler Application.ThreadException, _onError
        Assert.Empty(_errors)
    End Sub

End Class
