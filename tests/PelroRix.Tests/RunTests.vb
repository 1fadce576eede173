Imports System.IO
Imports System.Reflection
Imports macroxeditor.MacroX

Public Class RunTests
    ''' <summary>
    ''' Builds one VB statement that appends "ran" plus every command-line argument after the
    ''' program name, joined with no separator, to the given file. An exe started with the token
    ''' "ab12c" appends "ranab12c"; one started with no arguments has a length of 1, joins zero
    ''' items and appends just "ran".
    ''' </summary>
    Private Function Code(ByVal file As String) As String
        Return "System.IO.File.AppendAllText(""" & file & """, ""ran"" & String.Join("""", Environment.GetCommandLineArgs(), 1, Environment.GetCommandLineArgs().Length - 1))"
    End Function

    Private Function RunExe(ByVal exe As String, ByVal args As String) As Process
        ' The exe path is quoted so temp paths with spaces still reach mono as one argument; an
        ' empty args string passes nothing after it.
        Return Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False})
    End Function

    <Fact>
    Public Sub RunButtonRunsTheMacroWithItsTimerWhileTheEditorIsLocked()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m), log As String = Path.GetTempFileName
            ' Main sleeps 2600 ms, so the check at 1500 ms falls inside the run and onTimer has
            ' time to fire at least twice.
            F.SEdit.Text = "System.IO.File.WriteAllText(""" & log & """, ""start"")" & vbLf & "System.Threading.Thread.Sleep(2600)"
            F.GotoSub("onTimer")
            F.SEdit.Text = "System.IO.File.AppendAllText(""" & log & """, "",tick"")"
            F.GotoSub("Main")
            Dim locked As Boolean = False
            Dim t As New Timer With {.Interval = 1500}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   ' VB's Not binds tighter than And, so this is true only when
                                   ' the editor is disabled and Stop is enabled together.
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
            ' The loop never ends by itself, so the macro can finish only through the Stop click
            ' the timer makes after 4 s.
            ActiveEditor(m).SEdit.Text = "Do" & vbLf & "System.Threading.Thread.Sleep(100)" & vbLf & "Loop"
            Dim t As New Timer With {.Interval = 4000}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   m.btnStop.PerformClick()
                               End Sub
            t.Start()
            Dim started As Date = Date.Now
            m.ToolStripButton3.PerformClick()
            ' The 20 s bound separates a real stop from a run that only ended some other way.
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
            ' In demo mode CreateEXE returns a five-character token string. With isFull set it
            ' returns True, and on a compile error it returns False.
            Dim token = m.CreateEXE(exe)
            Assert.IsType(Of String)(token)
            Assert.Equal(5, CStr(token).Length)
            Assert.True(RunExe(exe, CStr(token)).WaitForExit(30000))
            Assert.Equal("ran" & CStr(token), File.ReadAllText(log))

            Dim alone As Process = RunExe(exe, "")
            ' Without its token the demo exe must still be running after 4 s, and the unchanged
            ' log shows it never reached the macro.
            Assert.False(alone.WaitForExit(4000))
            alone.Kill()
            Assert.Equal("ran" & CStr(token), File.ReadAllText(log))

            PelroRix.lic.isFull = True
            ' This rebuild writes over the same path, so the run without arguments uses the
            ' full-mode exe.
            Assert.Equal(True, m.CreateEXE(exe))
            Assert.True(RunExe(exe, "").WaitForExit(30000))
            Assert.Equal("ran" & CStr(token) & "ran", File.ReadAllText(log))
        Finally
            ' The licence flag is shared state; resetting it keeps later tests starting in demo
            ' mode.
            PelroRix.lic.isFull = False
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub CreateExeMenuBuildsTheMainTheEditorShows()
        Dim m = StartMain()
        Try
            PelroRix.lic.isFull = True
            Dim log As String = Path.GetTempFileName, exe As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".exe")
            ActiveEditor(m).SEdit.Text = Code(log)
            ' The handler is registered before the menu click so it can fill in the dialog that
            ' the click opens.
            Respond(Of Form)(Sub(d)
                                 d.ActiveControl.Text = exe
                                 DirectCast(d.AcceptButton, Button).PerformClick()
                             End Sub)
            m.EXEErsrellenToolStripMenuItem.PerformClick()
            Assert.True(RunExe(exe, "").WaitForExit(30000))
            ' A bare "ran" shows that the built exe ran the text in the editor as Main, with no
            ' arguments.
            Assert.Equal("ran", File.ReadAllText(log))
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
            ' The "2" is the line number inside the user's sub, not in any generated source.
            Assert.StartsWith("2 - ", CStr(F.Loglist.Items(0)))
            Assert.Equal(0, F.SEdit.Source.LineStyles.GetLineStyle(1))
            Assert.True(F.LogWindow.Visible)
            F.Loglist.SelectedIndex = 0
            ' OnDoubleClick is protected, so reflection is the only way to raise the list's
            ' double-click directly.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.Loglist, {EventArgs.Empty})
            ' The selection may carry the line break, which is trimmed before the compare.
            Assert.Equal("NotDeclared()", F.SEdit.SelectedText.TrimEnd(CChar(vbLf)))
        Finally
            Quit(m)
        End Try
    End Sub

    Private Sub Send(ByVal msg As Integer, ByVal wParam As Integer)
        ' There is no window handle, so the message goes to Application.FilterMessage and reaches
        ' only the registered message filters.
        Dim m As Message = Message.Create(IntPtr.Zero, msg, New IntPtr(wParam), IntPtr.Zero)
        Application.FilterMessage(m)
    End Sub

    ''' <summary>Posts a key's down and up messages to the window that has the keyboard focus, as X key events arrive.</summary>
    Private Sub PressKey(ByVal k As Keys)
        Dim xplat As Type = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim focus As Object = xplat.GetMethod("GetFocus", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        ' The overload with four parameters is chosen by name and count, because the method is
        ' internal and has several forms.
        Dim post As MethodInfo = xplat.GetMethods(BindingFlags.NonPublic Or BindingFlags.Static).First(Function(x) x.Name = "PostMessage" And x.GetParameters.Length = 4)
        For Each msg As Integer In {&H100, &H101}
            ' The message parameter has an enum type, so the integer is converted to it before the
            ' call.
            post.Invoke(Nothing, {focus, [Enum].ToObject(post.GetParameters(1).ParameterType, msg), New IntPtr(k), IntPtr.Zero})
        Next
    End Sub

    <Fact>
    Public Sub CaptureKeysRecordAndCropInsertTheirLines()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            Cursor.Position = New Point(31, 42)
            Pause(100)
            GetType(Form).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {New KeyEventArgs(Keys.F2)})
            ' The F2 capture takes its coordinates from the cursor placed above.
            Assert.Equal("ClickL(31,42)", F.SEdit.Lines(0))

            Dim recording As Boolean = False
            Respond(Of PelroRix.frmRecorder)(Sub(r)
                                                 Send(&H204, 0)
                                                 Send(&H101, Keys.A)
                                                 PressKey(Keys.Space)
                                                 PressKey(Keys.Enter)
                                                 ' The pause lets the posted key messages be handled
                                                 ' before the recorder's state is read.
                                                 Pause(300)
                                                 recording = r.Visible
                                                 r.btnStop.PerformClick()
                                             End Sub)
            m.ToolStripButton5.PerformClick()
            Assert.True(recording)
            ' The right click has no position in its message, yet it is expected at 31,42, where
            ' the cursor was placed.
            Assert.Equal("ClickL(31,42)|ClickR(31,42)|Key(""A"")|Key(""SPACE"")|Key(""RETURN"")|", F.SEdit.Text.Replace(vbLf, "|"))

            m.KHookKeyDown(KeyboardHook.VKeys.CONTROL)
            m.KHookKeyDown(KeyboardHook.VKeys.MENU)
            m.KHookKeyUp(KeyboardHook.VKeys.F12)
            ' A capture cancelled with Escape: the next one still inserts a single line.
            Application.OpenForms.OfType(Of macroxeditor.frmCropper).Last.Close()
            m.KHookKeyUp(KeyboardHook.VKeys.F12)
            Dim cropper = Application.OpenForms.OfType(Of macroxeditor.frmCropper).Last
            For Each e In {"OnMouseDown", "OnMouseMove", "OnMouseUp"}
                Dim p As Point = If(e = "OnMouseDown", New Point(5, 5), New Point(25, 15))
                ' The drag runs from (5,5) to (25,15), which should crop an image 20 wide and 10
                ' high.
                GetType(Control).GetMethod(e, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cropper.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
            Next
            Pause(100)
            ' Single fails if the cancelled capture also inserted a line.
            Dim line As String = F.SEdit.Text.Split(CChar(vbLf)).Single(Function(l) l.StartsWith("ClickPicture("))
            Dim png As String = Path.Combine(m.currentDevFolder & "\res", line.Split(""""c)(1))
            ' Reading the bytes first keeps the PNG file from staying open while the image is in
            ' use.
            Using img As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(png)))
                Assert.Equal(New Size(20, 10), img.Size)
            End Using
            Assert.False(cropper.Visible)
        Finally
            Quit(m)
        End Try
    End Sub
End Class
