Imports System.IO
Imports System.Reflection
Imports macroxeditor.MacroX

Public Class RunTests
    Private Function Code(ByVal file As String) As String
        Return "System.IO.File.AppendAllText(""" & file & """, ""ran"" & String.Join("""", Environment.GetCommandLineArgs(), 1, Environment.GetCommandLineArgs().Length - 1))"
    End Function

    Private Function RunExe(ByVal exe As String, ByVal args As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False})
    End Function

    <Fact>
    Public Sub RunButtonRunsTheMacroWithItsTimerWhileTheEditorIsLocked()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m), log As String = Path.GetTempFileName
            F.SEdit.Text = "System.IO.File.WriteAllText(""" & log & """, ""start"")" & vbLf & "System.Threading.Thread.Sleep(2600)"
            F.GotoSub("onTimer")
            F.SEdit.Text = "System.IO.File.AppendAllText(""" & log & """, "",tick"")"
            F.GotoSub("Main")
            Dim locked As Boolean = False
            Dim t As New Timer With {.Interval = 1500}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   locked = Not F.SEdit.Enabled And m.btnStop.Enabled
                               End Sub
            t.Start()
            m.ToolStripButton3.PerformClick()
            Assert.True(locked)
            Assert.True(F.SEdit.Enabled)
            Assert.StartsWith("start,tick,tick", File.ReadAllText(log))
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub StopEndsALoopingMacro()
        Dim m = StartMain()
        Try
            ActiveEditor(m).SEdit.Text = "Do" & vbLf & "System.Threading.Thread.Sleep(100)" & vbLf & "Loop"
            Dim t As New Timer With {.Interval = 4000}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   m.btnStop.PerformClick()
                               End Sub
            t.Start()
            Dim started As Date = Date.Now
            m.ToolStripButton3.PerformClick()
            Assert.True((Date.Now - started).TotalSeconds < 20)
            Assert.False(m.btnStop.Enabled)
            Assert.True(ActiveEditor(m).SEdit.Enabled)
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub DemoExeRunsOnlyWithItsTokenAndFullExeAlways()
        Dim m = StartMain()
        Try
            Dim log As String = Path.GetTempFileName
            ActiveEditor(m).SEdit.Text = Code(log)
            ActiveEditor(m).GotoSub("Main")
            Dim exe As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".exe")
            Dim token = m.CreateEXE(exe)
            Assert.IsType(Of String)(token)
            Assert.Equal(5, CStr(token).Length)
            Assert.True(RunExe(exe, CStr(token)).WaitForExit(30000))
            Assert.Equal("ran" & CStr(token), File.ReadAllText(log))

            Dim alone As Process = RunExe(exe, "")
            Assert.False(alone.WaitForExit(4000))
            alone.Kill()
            Assert.Equal("ran" & CStr(token), File.ReadAllText(log))

            PelroRix.lic.isFull = True
            Assert.Equal(True, m.CreateEXE(exe))
            Assert.True(RunExe(exe, "").WaitForExit(30000))
            Assert.Equal("ran" & CStr(token) & "ran", File.ReadAllText(log))
        Finally
            PelroRix.lic.isFull = False
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub CompileErrorIsListedAtTheUsersLine()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            F.SEdit.Text = "Dim a As Integer = 1" & vbLf & "NotDeclared()"
            F.GotoSub("Main")
            Assert.Equal(False, m.CreateEXE(m.currentDevFolder & ".exe"))
            Assert.StartsWith("2 - ", CStr(F.Loglist.Items(0)))
            Assert.Equal(0, F.SEdit.Source.LineStyles.GetLineStyle(1))
            Assert.True(F.LogWindow.Visible)
            F.Loglist.SelectedIndex = 0
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.Loglist, {EventArgs.Empty})
            Assert.Equal("NotDeclared()", F.SEdit.SelectedText.TrimEnd(CChar(vbLf)))
        Finally
            Quit(m)
        End Try
    End Sub

    Private Sub Send(ByVal msg As Integer, ByVal wParam As Integer)
        Dim m As Message = Message.Create(IntPtr.Zero, msg, New IntPtr(wParam), IntPtr.Zero)
        Application.FilterMessage(m)
    End Sub

    <Fact>
    Public Sub CaptureKeysRecordAndCropInsertTheirLines()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            Cursor.Position = New Point(31, 42)
            Pause(100)
            GetType(Form).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {New KeyEventArgs(Keys.F2)})
            Assert.Equal("ClickL(31,42)", F.SEdit.Lines(0))

            Respond(Of PelroRix.frmRecorder)(Sub(r)
                                                 Send(&H204, 0)
                                                 Send(&H101, Keys.A)
                                                 r.btnStop.PerformClick()
                                             End Sub)
            m.ToolStripButton5.PerformClick()
            Assert.Equal({"ClickL(31,42)", "ClickR(31,42)", "Key(""A"")"}, F.SEdit.Text.Split(CChar(vbLf)).Take(3).ToArray)

            m.KHookKeyDown(KeyboardHook.VKeys.CONTROL)
            m.KHookKeyDown(KeyboardHook.VKeys.MENU)
            m.KHookKeyUp(KeyboardHook.VKeys.F12)
            Dim cropper = Application.OpenForms.OfType(Of macroxeditor.frmCropper).Last
            For Each e In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                Dim p As Point = If(e = "OnMouseDown", New Point(5, 5), New Point(25, 15))
                GetType(Control).GetMethod(e, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cropper.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
            Next
            Pause(100)
            Dim line As String = F.SEdit.Text.Split(CChar(vbLf)).First(Function(l) l.StartsWith("ClickPicture("))
            Dim png As String = Path.Combine(m.currentDevFolder & "\res", line.Split(""""c)(1))
            Using img As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(png)))
                Assert.Equal(New Size(20, 10), img.Size)
            End Using
            Assert.False(cropper.Visible)
        Finally
            Quit(m)
        End Try
    End Sub
End Class
