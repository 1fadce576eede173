Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip

Public Class DocumentTests
    ''' <summary>
    ''' Builds a unique path in the temp folder from a new Guid; with an empty extension the path is
    ''' used as a folder, created afterwards with Directory.CreateDirectory.
    ''' </summary>
    Private Function TempFile(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ext)
    End Function

    <Fact>
    Public Sub SavedMacroOpensWithEverySub()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            F.SEdit.Text = "Helper(1)"
            Assert.True(F.AddNewSub("Helper", "function", "a As Integer", "String", "Return CStr(a)"))
            Dim file As String = TempFile(".m5")
            ' SaveMacro0 is expected to return the file's name without its extension and to clear
            ' the editor's Changed flag.
            Assert.Equal(Path.GetFileNameWithoutExtension(file), m.SaveMacro0(file, F))
            Assert.False(F.Changed)

            m.NewFile()
            ' The macro opens into a tab other than F's; the sub list gives the four built-in subs
            ' first and Helper last, and Helper keeps its type, parameter, return type and code.
            m.OpenMacroForm(file)
            Dim G = ActiveEditor(m)
            Assert.NotSame(F, G)
            Assert.Equal("Helper(1)", G.SEdit.Text)
            Assert.Equal({"Main", "onTimer", "onKey", "GLOBAL", "Helper"}, m.SubList.Items.Cast(Of String).ToArray)
            Dim h = G.myCodes.Single(Function(c) c.Name = "Helper")
            Assert.Equal({"function", "a As Integer", "String", "Return CStr(a)"}, {h.Type, h.Parameter, h.ReturnType, h.Code})

            Dim plain As String = TempFile(".m5"), folder As String = TempFile("")
            Directory.CreateDirectory(folder)
            System.IO.File.WriteAllText(Path.Combine(folder, "main.vb"), "Beep()")
            ' A folder holding only main.vb is zipped with the password test, without recursing
            ' and with an empty file filter; opening that archive must put main.vb's text in the
            ' editor.
            Dim z As New FastZip With {.Password = "test"}
            z.CreateZip(plain, folder, False, "")
            ' An emptied tab is reused, though its working folder still holds the files opened into it.
            G.SEdit.Text = ""
            m.OpenMacroForm(plain)
            Assert.Equal("Beep()", ActiveEditor(m).SEdit.Text)
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub SessionReopensTheSavedMacrosAndTheWindow()
        Dim session As String = TempFile(".xml"), a As String = TempFile(".m5"), b As String = TempFile(".m5")
        ' Both starts share one session file: what the first form leaves behind when Quit closes
        ' it is what the second form restores.
        Dim m = StartMain(session)
        ActiveEditor(m).SEdit.Text = "A"
        m.SaveMacro0(a, ActiveEditor(m))
        m.NewFile()
        ActiveEditor(m).SEdit.Text = "B"
        m.SaveMacro0(b, ActiveEditor(m))
        ' Making the first document active before quitting is what the later check that a is the
        ' active editor's file relies on.
        m.DocumentContainer1.Documents(0).Open()
        m.Width = 777
        Quit(m)

        Dim m2 = StartMain(session)
        Try
            Dim docs = m2.DocumentContainer1.Documents.Select(Function(d) DirectCast(d.Controls(0), PelroRix.frmEditor)).ToList
            Assert.Equal({a, b}, docs.Select(Function(d) d.myFullFileName).ToArray)
            Assert.Equal({"A", "B"}, docs.Select(Function(d) d.SEdit.Text).ToArray)
            Assert.Equal(a, ActiveEditor(m2).myFullFileName)
            Assert.Equal(777, m2.Width)
        Finally
            Quit(m2)
        End Try
    End Sub

    <Fact>
    Public Sub EachSubKeepsItsTextAndTheRulesHold()
        ' A bare frmEditor, not hosted in the main form, is enough to check the sub rules.
        Dim F As New PelroRix.frmEditor
        F.CreateNewFile()
        ' An empty name and the existing name Main are both refused.
        Assert.False(F.AddNewSub("", "sub", "", ""))
        Assert.False(F.AddNewSub("Main", "sub", "", ""))
        Assert.True(F.AddNewSub("Other", "sub", "", ""))
        F.SEdit.Text = "main text"
        ' Switching subs keeps the shown text under the sub being left, so each sub gets its own
        ' text back when shown again.
        F.GotoSub("Other")
        F.SEdit.Text = "other text"
        F.GotoSub("Main")
        Assert.Equal("main text", F.SEdit.Text)
        F.GotoSub("Other")
        Assert.Equal("other text", F.SEdit.Text)
        ' PreSave makes Main current and shows it, so the next switch keeps Main's text.
        F.PreSave()
        F.GotoSub("Other")
        F.GotoSub("Main")
        Assert.Equal("main text", F.SEdit.Text)
        ' Deleting Other while Main is shown leaves only Main and does not change the shown text.
        F.DeleteSub("Other")
        Assert.Equal({"Main"}, F.myCodes.Select(Function(c) c.Name).ToArray)
        Assert.Equal("main text", F.SEdit.Text)
    End Sub

    <Fact>
    Public Sub MainFormRefusesBadSubChangesAndDemoSaves()
        Dim m = StartMain()
        Try
            ' Each expected message box is closed by one CloseMessageBox queued just before the
            ' click that raises it, and each frmSub responder is queued before the click that
            ' opens that dialog.
            m.SubList.Text = "Main"
            CloseMessageBox()
            m.btnDeleteSub.PerformClick()
            Respond(Of PelroRix.frmSub)(Sub(s)
                                            s.txtName.Text = "Renamed"
                                            s.btnOK.PerformClick()
                                        End Sub)
            CloseMessageBox()
            ' ToolStripButton7 opens frmSub for the current sub Main; the typed name Renamed is
            ' refused with the reserved-name message.
            m.ToolStripButton7.PerformClick()
            Respond(Of PelroRix.frmSub)(Sub(s) s.btnOK.PerformClick())
            CloseMessageBox()
            ' OK on frmSub with its fields untouched fails to add a sub, so the list keeps only
            ' the four built-in subs.
            m.btnAddSub.PerformClick()
            Assert.Equal({"Main", "onTimer", "onKey", "GLOBAL"}, m.SubList.Items.Cast(Of String).ToArray)

            CloseMessageBox()
            ' In demo mode the save button, SaveMacroDialog and the EXE export each show a
            ' message; the assertion checks all six texts in the order the boxes were closed.
            m.ToolStripButton4.PerformClick()
            CloseMessageBox()
            Assert.False(m.SaveMacroDialog(Manager(m).ActiveTabbedDocument))
            CloseMessageBox()
            m.EXEErsrellenToolStripMenuItem.PerformClick()
            Assert.Equal({"You can't delete the Main sub.", "The reserved Name 'MAIN' can't be edited or removed.", "Could not add add new sub / function.",
                          "Saving files is not supported in the demo version.", "Saving files is not supported in the demo version.",
                          "Exporting as EXE is not supported in the demo version."}, Messages.ToArray)
        Finally
            Quit(m)
        End Try
    End Sub
End Class
