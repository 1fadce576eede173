Imports System.IO
Imports System.Reflection
Imports macroxeditor

Public Class FunctionTests
    <Fact>
    Public Sub EveryEntryHasADialogAndFoldersComeBeforeTheirEntries()
        ' Folder keys seen so far, seeded with the root /: an entry whose Folder is not yet in the
        ' set fails, so each folder must come before its contents.
        Dim seen As New HashSet(Of String) From {"/"}
        Dim entries As Integer = 0
        For Each itm As myFunction In New MCXeditor("en").InitPlugin()
            Assert.Contains(itm.Folder, seen)
            If itm.isFolder Then
                seen.Add(itm.Key)
            Else
                ' Every entry that is not a folder needs the dialog it opens, and 136 such entries
                ' are counted.
                Assert.NotNull(itm.dlg)
                entries += 1
            End If
        Next
        Assert.Equal(136, entries)
    End Sub

    <Fact>
    Public Sub DoubleClickingAnEntryInsertsItsCodeLine()
        Dim m = StartMain()
        Try
            Dim longLine As String = String.Join(" ", Enumerable.Repeat("abcdefghij", 40))
            ActiveEditor(m).SEdit.Text = longLine
            ' The caret goes to the end of the one long line, which word wrap splits, so the new
            ' line must go below the text line, not below a wrapped row.
            ActiveEditor(m).SEdit.Select(longLine.Length, 0)
            ' Nodes.Find searches all levels by key; indexing its first result throws if the Wait
            ' entry is missing.
            m.TV1.SelectedNode = m.TV1.Nodes.Find("mcx.time.Wait", True)(0)
            FillDialog(New Dictionary(Of String, String) From {{"value", "5"}})
            ' OnDoubleClick is protected and raised through reflection; the queued FillDialog sets
            ' value to 5, and the code line lands below the text followed by an empty line.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m.TV1, {EventArgs.Empty})
            Pause(1000)
            Assert.Equal({longLine, "Wait(""5 Seconds"")", ""}, ActiveEditor(m).SEdit.Text.Split(CChar(vbLf)))
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub DialogsBuildTheirCodeLinesFromTheSetFields()
        ' A shown form titled Calc is expected among the window titles offered in the dialog's
        ' title combo box.
        Dim target As New Form With {.Text = "Calc"}
        target.Show()
        Try
            Dim listed As String() = Nothing
            Respond(Of dialogWin)(Sub(d)
                                      ' The combo's items are read before its text is set, so the
                                      ' check that Calc was offered sees the list as the dialog
                                      ' filled it.
                                      listed = DirectCast(d.pan.Controls("title"), ComboBox).Items.Cast(Of String).ToArray
                                      d.pan.Controls("title").Text = "Calc"
                                      d.pan.Controls("x").Text = "800"
                                      d.pan.Controls("y").Text = "600"
                                      d.Button1.PerformClick()
                                  End Sub)
            ' mcxSetWindowSize opens the dialog answered by the responder above and returns the
            ' line built from its fields.
            Assert.Equal("SetWindowSize(""Calc"",800,600)", MCXeditor.mcxSetWindowSize())
            Assert.Contains("Calc", listed)
            FillDialog(New Dictionary(Of String, String) From {{"title", "Calc"}})
            Assert.Equal("size = GetWindowSize(""Calc"")", MCXeditor.mcxGetWindowSize())
            FillDialog(New Dictionary(Of String, String) From {{"title", "Calc"}})
            Assert.Equal("WindowTitle = GetWindowTitle(""Calc"")", MCXeditor.mcxGetWindowTitle())
            ' Quotes in the typed text are doubled inside the line's string.
            FillDialog(New Dictionary(Of String, String) From {{"src", "<a href=""x"">"}})
            Assert.Equal("BrowserSource = ""<a href=""""x"""">""", MCXeditor.mcxBrowserSource1())
            ' The typed parameter carries its own quotes; each is doubled and the whole is wrapped
            ' in quotes, so it reads three quotes, /tmp/a b, then three quotes, and is passed as
            ' the named argument Parameter.
            FillDialog(New Dictionary(Of String, String) From {{"file", "/usr/bin/ls"}, {"parameter", """/tmp/a b"""}})
            Assert.Equal("Run(""/usr/bin/ls"", Parameter := """"""/tmp/a b"""""")", MCXeditor.mcxRun())

            Respond(Of dialogWin)(Sub(d)
                                      d.pan.Controls("Filter").Text = "*.txt"
                                      ' The checked MultiSelect box adds MultiSelect :=True after
                                      ' the filter in the line.
                                      DirectCast(d.pan.Controls("MultiSelect"), CheckBox).Checked = True
                                      d.Button1.PerformClick()
                                  End Sub)
            Assert.Equal("ShowFileOpenDialog(Filter :=""*.txt"",MultiSelect :=True)", MCXeditor.mcxShowFileOpenDialog())
        Finally
            target.Close()
        End Try
    End Sub

    <Fact>
    Public Sub KeyDialogTakesTheKeyPressedOnTheDisplay()
        ' With no keys held down, pressing A on the display gives a plain Key line.
        Assert.Equal("Key(""A"")", PressInKeyDialog())
        ' The left Windows key, down before the letter goes down, stays in the line.
        Assert.Equal("Win(""A"")", PressInKeyDialog(Keys.LWin, Keys.A))
    End Sub

    ''' <summary>The keys go down in the Key dialog, then A is pressed on the display.</summary>
    Private Function PressInKeyDialog(ParamArray downs As Keys()) As String
        ' The responder runs inside the Key dialog's own message loop: it waits for the dialog to
        ' settle, raises each held key through the form's protected OnKeyDown, then presses A
        ' through the X server.
        Respond(Of frmKey)(Sub(f)
                               Pause(200)
                               For Each k As Keys In downs
                                   GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {New KeyEventArgs(k)})
                               Next
                               PressOnDisplay(&H61)
                               ' Without the key the dialog would wait for ever: it is closed after a while.
                               Dim giveUp As New Timer With {.Interval = 3000}
                               AddHandler giveUp.Tick, Sub()
                                                           giveUp.Stop()
                                                           If f.Visible Then f.Close()
                                                       End Sub
                               giveUp.Start()
                           End Sub)
        ' mcxKey shows the Key dialog, answered by the responder above, and returns the line built
        ' from the keys it took.
        Return MCXeditor.mcxKey()
    End Function

    <Fact>
    Public Sub CurColorWaitTakesThePointAndColourOnTheScreen()
        ' corner is the top-left of a 60 by 60 square in the primary screen's bottom-right corner,
        ' where the borderless blue form is placed.
        Dim corner As Point = Screen.PrimaryScreen.Bounds.Location + Screen.PrimaryScreen.Bounds.Size - New Size(60, 60)
        Dim blue As New Form With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual,
                                   .Location = corner, .Size = New Size(60, 60), .BackColor = Color.FromArgb(0, 84, 227)}
        blue.Show()
        ' The Pause lets the blue form show and paint before its colour is read.
        Pause()
        Try
            ' OK with the fields empty asks for them and keeps the dialog open.
            Respond(Of frmCurColor)(Sub(f)
                                        ' The message box is queued from inside the responder,
                                        ' just before OK raises it, and its text ends up last in
                                        ' Messages; the second frmCurColor responder then acts on
                                        ' this same dialog.
                                        CloseMessageBox()
                                        f.Button1.PerformClick()
                                    End Sub)
            Respond(Of frmCurColor)(Sub(f)
                                        Try
                                            ' Where the hand is dragged to, a tick of the dialog's timer reads the point and its colour.
                                            Cursor.Position = corner + New Size(20, 20)
                                            ' Timer1's OnTick is protected and raised through
                                            ' reflection, so one tick reads the point without
                                            ' waiting for the timer's interval.
                                            GetType(Timer).GetMethod("OnTick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.Timer1, {EventArgs.Empty})
                                            f.Button1.PerformClick()
                                        Finally
                                            If f.Visible Then f.Close()
                                        End Try
                                    End Sub)
            ' The point is corner plus (20, 20), inside the blue square; 14898176 is 227 * 65536 +
            ' 84 * 256 + 0, the square's colour with blue in the high byte and red in the low one.
            Assert.Equal($"CurColorWait({corner.X + 20},{corner.Y + 20},14898176)", MCXeditor.mcxCurColorWait())
            Assert.Equal("Cursor Position is required", Messages.Last)
        Finally
            blue.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ServiceStartListsTheMachinesServicesByDisplayName()
        ' The dialog lists services by display name; the line starts the service by its name,
        ' cups, and keeps the display name as a trailing comment.
        FillDialog(New Dictionary(Of String, String) From {{"service", "CUPS Printing spooler and server"}})
        Assert.Equal("ServiceStart(""cups"") 'CUPS Printing spooler and server", MCXeditor.mcxServiceStart())
    End Sub

    <Fact>
    Public Sub TextDialogGivesTheTypingLineAndResourcesAreChosenFromTheResFolder()
        Respond(Of frmText)(Sub(f)
                                ' Quotes in the typed text are doubled inside the string of the
                                ' Text line, as the expected line shows.
                                f.TextBox1.Text = "say ""hi"""
                                f.Button1.PerformClick()
                            End Sub)
        Assert.Equal("Text(""say """"hi"""""")", MCXeditor.mcxText())

        ' dev names a working folder that does not exist yet; GetResource is expected to create
        ' its res folder and copy the chosen file into it.
        Dim dev As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)
        Dim src As String = Path.GetTempFileName
        ' Responders are matched by form type, not queue order: the GetResource dialog opens
        ' first, its first button opens frmRes, which adds src and confirms, then the second
        ' dialogWin responder presses OK.
        Respond(Of frmRes)(Sub(r)
                               r.AddFile(src)
                               r.ListBox1.SelectedIndex = 0
                               r.btnOK.PerformClick()
                           End Sub)
        Respond(Of dialogWin)(Sub(d) d.pan.Controls.OfType(Of Button).First.PerformClick())
        Respond(Of dialogWin)(Sub(d) d.Button1.PerformClick())
        Dim ed As New MCXeditor("en")
        ' CallFunction runs mcxGetResource with dev as the working folder and returns a line
        ' naming the file by its name alone.
        Assert.Equal("GetResource(""" & Path.GetFileName(src) & """)", ed.CallFunction(AddressOf MCXeditor.mcxGetResource, "", dev))
        Assert.True(File.Exists(Path.Combine(dev, "res", Path.GetFileName(src))))
    End Sub

    <Fact>
    Public Sub LanguageTableTranslatesKeysAndNamedControls()
        ' LoadLanguage reads the English table from the program's resources.
        Dim M As New mcx5.MCX5
        M.LoadLanguage(PelroRix.My.Resources.ResourceManager, "en")
        ' The key's text takes the argument in its placeholder; a key with no entry comes back as
        ' the key itself, without the argument.
        Assert.Equal("Do you want to save the changes to a.m5?", M.Translate("dialog_filesave", "a.m5"))
        Assert.Equal("nokey", M.Translate("nokey", "x"))
        Dim strip As New MenuStrip
        Dim item As New ToolStripMenuItem("File") With {.Name = "x"}
        item.DropDownItems.Add(New ToolStripMenuItem("?") With {.Name = "defaultfile"})
        strip.Items.Add(item)
        Dim f As New Form
        f.Controls.Add(strip)
        ' Translate(form) goes through the menu strip's items, nested ones included, by Name:
        ' defaultfile gets its text from the table, while the name x leaves File as it was.
        M.Translate(f)
        Assert.Equal("new", item.DropDownItems(0).Text)
        Assert.Equal("File", item.Text)
    End Sub
End Class
