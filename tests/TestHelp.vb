''' <summary>
''' Starts the program's main form as My.Application does, on a bookmark file the test writes.
''' </summary>
Module TestHelp

    Public ReadOnly WorkDir As String = Path.Combine(Path.GetTempPath(), "solleVo-tests")

    ' Writes a bookmark file (one record a line, columns joined by tabs) and returns its path.
    Public Function WriteBml(ByVal name As String, ByVal ParamArray records() As String) As String
        Directory.CreateDirectory(WorkDir)
        Dim p As String = Path.Combine(WorkDir, name & ".bml")
        File.WriteAllText(p, String.Join(vbCrLf, records) & vbCrLf)
        Return p
    End Function

    ' Points setting.ini beside the program at the file as the last one opened, then shows a new
    ' default instance of Form1, so that Form1_Load reads the settings and that file.
    Public Function StartMainForm(ByVal bmlPath As String) As Form1
        CloseMainForm()
        File.WriteAllText(Path.Combine(Application.StartupPath, "setting.ini"), "[PATH]" & vbCrLf & "BMFP=" & bmlPath & vbCrLf)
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
        Dim seen As New List(Of String)
        Dim pending As New Queue(Of String)(answers)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dlg As Form In Application.OpenForms
                    If dlg.Modal AndAlso dlg.Visible Then
                        Dim text As String = dlg.Text
                        For Each c As Control In dlg.Controls
                            If TypeOf c Is Label Then text &= "|" & c.Text
                        Next
                        seen.Add(text)
                        Dim answer As String = If(pending.Count > 0, pending.Dequeue(), "")
                        Dim button As Button = dlg.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = answer)
                        If button IsNot Nothing Then button.PerformClick() Else dlg.Close()
                        Exit For
                    End If
                Next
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
