Imports System.IO
Imports System.Text
Imports CalviRex
Imports CalviRex.MyApplication

''' <summary>
''' Builds the editor as MainModule does, feeds user input through the message loop and answers the
''' modal windows that open.
''' </summary>
Public Class FormTestHelper

    Public Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)

    ''' <summary>A fresh folder that stands for the local application data root.</summary>
    Public Shared Function NewDataRoot() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "bond999test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", dir)
        Return dir
    End Function

    Public Shared Function WriteCsv(ByVal dir As String, ByVal name As String, ByVal text As String) As String
        Dim p = Path.Combine(dir, name)
        File.WriteAllText(p, text, Sjis)
        Return p
    End Function

    ''' <summary>The form built and shown as MainModule.Main builds it.</summary>
    Public Shared Function OpenEditor(Optional ByVal beforeShow As Action(Of Bond999) = Nothing) As Bond999
        GetType(Bond999).Assembly.GetType("CalviRex.MainModule") _
            .GetMethod("FirstAppSetup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, Nothing)
        Dim sharedInfo As New SharedInformation
        sharedInfo.MyExHandler = New Errors.ExceptionHandlerEx
        sharedInfo.MyExHandler.IsExportLog = True
        sharedInfo.MyExHandler.LogFilePath = sharedInfo.GetAppDataRoot() & "\NorrotoSystemError.log"
        Dim frm As New Bond999
        frm.SharedInfo = sharedInfo
        If beforeShow IsNot Nothing Then beforeShow(frm)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>
    ''' Runs the action; every modal window it opens is handed to answer (its buttons are clicked there),
    ''' and the text each window showed is returned in order.
    ''' </summary>
    Public Shared Function WithDialogs(ByVal action As Action, ByVal answer As Func(Of Form, Boolean)) As List(Of String)
        Dim seen As New List(Of String)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim answered As New Dictionary(Of Form, Integer)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                                       If before.Contains(f) OrElse Not f.Visible Then Continue For
                                       If f.GetType().Name = "WaitWindow" Then Continue For
                                       If answered.ContainsKey(f) Then
                                           ' A window that the answer did not close is closed after a while.
                                           answered(f) += 1
                                           If answered(f) > 20 Then f.Close()
                                           Continue For
                                       End If
                                       answered.Add(f, 0)
                                       seen.Add(ShownText(f))
                                       If Not answer(f) Then f.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' Posts window messages to the control and lets the message loop run them, as the user's input
    ''' arrives: they go through the window procedure, so an exception in a handler reaches
    ''' Application.ThreadException as in the running program.
    ''' </summary>
    Public Shared Sub PostInput(ByVal target As Control, ParamArray messages As Integer()())
        Dim xplat = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim post = xplat.GetMethods(Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public) _
                        .First(Function(m) m.Name = "PostMessage")
        Dim msgType = post.GetParameters()(1).ParameterType
        For Each m In messages
            If target.IsDisposed Then Exit For
            ' A key goes through PreProcessMessage first (command and dialog keys), as the
            ' message loop of Application.Run does; DoEvents alone skips that step.
            Dim msg = Message.Create(target.Handle, m(0), New IntPtr(m(1)), New IntPtr(m(2)))
            If m(0) = &H100 AndAlso target.PreProcessMessage(msg) Then Continue For
            post.Invoke(Nothing, New Object() {target.Handle, [Enum].ToObject(msgType, m(0)), New IntPtr(m(1)), New IntPtr(m(2))})
        Next
        For i = 1 To 10
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Next
    End Sub

    ''' <summary>Clicks as the mouse does.</summary>
    Public Shared Sub UserClick(ByVal target As Control)
        PostInput(target, {&H201, 1, &H50005}, {&H202, 0, &H50005})
    End Sub

    ''' <summary>Types the characters into the control, which gets the focus first.</summary>
    Public Shared Sub UserType(ByVal target As Control, ByVal text As String)
        target.Focus()
        PostInput(target, text.Select(Function(c) New Integer() {&H102, AscW(c), 1}).ToArray())
    End Sub

    ''' <summary>Presses and releases a key (Enter, F5, ...) on the control; the message loop makes its character.</summary>
    Public Shared Sub UserKey(ByVal target As Control, ByVal key As Keys)
        PostInput(target, {&H100, CInt(key), 1}, {&H101, CInt(key), 1})
    End Sub

    ''' <summary>Clicks the button of a message box or dialog whose text starts with one of the texts.</summary>
    Public Shared Function ClickButton(ByVal f As Form, ParamArray texts As String()) As Boolean
        For Each c In AllControls(f).OfType(Of Button)()
            If texts.Any(Function(t) c.Text.Replace("&", "").StartsWith(t)) Then
                c.PerformClick()
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    ''' <summary>All text shown in a window (labels, lists, grids, tool strips), to read a message box or the error list.</summary>
    Public Shared Function ShownText(ByVal f As Form) As String
        Dim sb As New StringBuilder(f.Text)
        ' Mono's message box draws its text itself and keeps it in a field.
        Dim boxText = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If boxText IsNot Nothing Then sb.AppendLine().Append(boxText.GetValue(f))
        For Each c In AllControls(f)
            If TypeOf c Is ListBox Then
                For Each item In CType(c, ListBox).Items
                    sb.AppendLine(item.ToString())
                Next
            ElseIf TypeOf c Is DataGridView Then
                For Each row As DataGridViewRow In CType(c, DataGridView).Rows
                    sb.AppendLine(String.Join(",", row.Cells.Cast(Of DataGridViewCell)().Select(Function(cell) Convert.ToString(cell.Value))))
                Next
            ElseIf TypeOf c Is ToolStrip Then
                For Each item As ToolStripItem In CType(c, ToolStrip).Items
                    sb.AppendLine(item.Text)
                Next
            ElseIf Not TypeOf c Is Button Then
                sb.AppendLine(c.Text)
            End If
        Next
        Return sb.ToString()
    End Function

End Class
