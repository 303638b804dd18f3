''' <summary>
''' Starts the program's main form as My.Application does, on a bookmark file the test writes.
''' </summary>
Module TestHelp

    ' The folder the tests write their files in, made when the tests first use it.
    Public ReadOnly WorkDir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "solleVo-tests")).FullName

    ' Writes a bookmark file (one record a line, columns joined by tabs) and returns its path.
    Public Function WriteBml(ByVal name As String, ByVal ParamArray records() As String) As String
        Dim p As String = Path.Combine(WorkDir, name & ".bml")
        File.WriteAllText(p, String.Join(vbCrLf, records) & vbCrLf)
        Return p
    End Function

    ' Points setting.ini beside the program at the file as the last one opened, with the given
    ' [OPTION] lines ("KEY=value"), then shows a new default instance of Form1, so that Form1_Load
    ' reads the settings and that file.
    Public Function StartMainForm(ByVal bmlPath As String, ByVal ParamArray optionLines() As String) As Form1
        File.WriteAllText(Path.Combine(Application.StartupPath, "setting.ini"), "[PATH]" & vbCrLf & "BMFP=" & bmlPath & vbCrLf &
                          "[OPTION]" & vbCrLf & String.Concat(optionLines.Select(Function(l) l & vbCrLf)))
        Return RestartMainForm()
    End Function

    ' Shows a new default instance of Form1 as the program starts it, on whatever setting.ini is
    ' beside the program.
    Public Function RestartMainForm() As Form1
        CloseMainForm()
        Dim f As Form1 = solleVo.My.MyProject.Forms.Form1
        Assert.Empty(WithDialogs(AddressOf f.Show))
        Return f
    End Function

    ' Drops the default instance without the closing prompt.
    Public Sub CloseMainForm()
        If solleVo.My.MyProject.Forms.m_Form1 IsNot Nothing Then
            solleVo.My.MyProject.Forms.m_Form1.Dispose()
            solleVo.My.MyProject.Forms.m_Form1 = Nothing
        End If
    End Sub

    ' Runs the action while answering each modal dialog it opens, in turn, by clicking the button
    ' whose text is the next answer ("" closes the dialog as its close box does). Returns each
    ' dialog's title and label texts; a dialog beyond the answers is closed and reported too.
    Public Function WithDialogs(ByVal action As Action, ByVal ParamArray answers() As String) As List(Of String)
        Return WithDialogHandlers(action, answers.Select(Function(answer) ClickButton(answer)).ToArray())
    End Function

    ' A handler that clicks the dialog's button of that text, or closes the dialog if it has none.
    Private Function ClickButton(ByVal text As String) As Action(Of Form)
        Return Sub(dlg)
                   Dim button As Button = dlg.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = text)
                   If button IsNot Nothing Then button.PerformClick() Else dlg.Close()
               End Sub
    End Function

    ' Runs the action while handing each modal dialog it opens, in turn, to the next handler;
    ' a dialog beyond the handlers is closed as its close box does. Returns each dialog's title
    ' and label texts. The timer stops while a handler runs, so a dialog the handler opens is
    ' not handed on (the handler can answer it with a WithDialogHandlers of its own).
    Public Function WithDialogHandlers(ByVal action As Action, ByVal ParamArray handlers() As Action(Of Form)) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dlg As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(d) d.Modal AndAlso d.Visible)
                If dlg Is Nothing Then Return
                timer.Stop()
                seen.Add(dlg.Text & String.Concat(dlg.Controls.OfType(Of Label)().Select(Function(l) "|" & l.Text)))
                Try
                    If seen.Count <= handlers.Length Then handlers(seen.Count - 1)(dlg) Else dlg.Close()
                Finally
                    timer.Start()
                End Try
            End Sub
        timer.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    ' Makes a fresh desktop folder for the user32 and browser stand-ins the current one.
    Public Function NewDesktop() As String
        Dim d As String = Path.Combine(WorkDir, "desktop-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Environment.SetEnvironmentVariable("WIN32_DESKTOP", d)
        Return d
    End Function

    ' The lines of a log in the desktop folder, once it has at least count of them (a started
    ' stand-in writes its line a moment later); after 30 s, whatever it has.
    Public Function WaitLines(ByVal desktop As String, ByVal name As String, ByVal count As Integer) As String()
        Dim p As String = Path.Combine(desktop, name)
        Dim lines() As String = {}
        For t As Integer = 1 To 300
            If File.Exists(p) Then lines = File.ReadAllLines(p)
            If lines.Length >= count Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return lines
    End Function

    ' Texts of the tree's nodes, depth first, as "parent/child" paths.
    Public Function TreePaths(ByVal f As Form1) As List(Of String)
        Dim result As New List(Of String)
        Dim walk As Action(Of TreeNodeCollection) = Nothing
        walk = Sub(nodes)
                   For Each n As TreeNode In nodes
                       result.Add(n.FullPath)
                       walk(n.Nodes)
                   Next
               End Sub
        walk(f.TreeView1.Nodes)
        Return result
    End Function

    ' Titles in the list, top to bottom.
    Public Function ListTitles(ByVal f As Form1) As List(Of String)
        Dim result As New List(Of String)
        For Each item As ListViewItem In f.ListView1.Items
            result.Add(item.Text)
        Next
        Return result
    End Function
End Module
