''' <summary>
''' Checks how the main form's tabbed documents close and switch: a changed tab asks before it
''' closes, a cancelled exit keeps the form and its work, and activating a tab swaps the sub list.
''' Each test starts the main form with StartMain and ends with Quit in a Finally block, so the save
''' prompts are still answered and the queued responders cleared when an assertion fails. Answers
''' are queued with Respond before the call that opens the dialog they answer.
''' </summary>
Public Class DockTests
    <Fact>
    Public Sub ClosingAChangedTabAsksAndCancelKeepsIt()
        Dim m = StartMain()
        Try
            Dim first = Manager(m).ActiveTabbedDocument
            ActiveEditor(m).SEdit.Text = "x = 1"
            Respond(Of PelroRix.frmMsgBox)(Sub(b) b.btnCancel.PerformClick())
            ' The edit marks the tab changed, so Close asks first; the queued Cancel makes it
            ' return False and leaves the count of dock controls at 2.
            Assert.False(first.Close())
            Assert.Equal(2, Manager(m).GetDockControls.Count)

            m.NewFile()
            Assert.Equal(3, Manager(m).GetDockControls.Count)
            Assert.True(Manager(m).ActiveTabbedDocument.Close())
            Assert.Same(first, Manager(m).ActiveTabbedDocument)

            ' With Changed cleared the first tab closes without a prompt, and the assertions
            ' expect a different tab titled new in its place, so the count is back at 2.
            ActiveEditor(m).Changed = False
            Assert.True(first.Close())
            Assert.Equal(2, Manager(m).GetDockControls.Count)
            Assert.NotSame(first, Manager(m).ActiveTabbedDocument)
            Assert.Equal("new", Manager(m).ActiveTabbedDocument.Text)
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub ExitCancelledLeavesTheOpenTabItsFilesAndSubs()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            F.SEdit.Text = "x = 1"
            F.AddNewSub("Extra", "sub", "", "")
            Dim kept As String = m.currentDevFolder & "\res\kept.png"
            IO.Directory.CreateDirectory(m.currentDevFolder & "\res")
            IO.File.WriteAllText(kept, "")
            m.NewFile()
            Respond(Of PelroRix.frmMsgBox)(Sub(b) b.btnCancel.PerformClick())
            ' Close asks about the changed first tab even though NewFile made another tab active;
            ' Cancel must keep the form shown, the file in the working folder's res folder and, as
            ' asserted, Extra in the sub list.
            m.Close()
            Assert.True(m.Visible)
            Assert.True(IO.File.Exists(kept))
            Assert.Contains("Extra", m.SubList.Items.Cast(Of String))
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub SwitchingTabsSwitchesTheSubList()
        Dim m = StartMain()
        Try
            m.NewFile()
            m.NewFile()
            Dim docs = m.DocumentContainer1.Documents
            Assert.Equal(3, docs.Count)
            ' Only the middle document's editor gets Extra, so the sub list must follow whichever
            ' tab Open activates.
            DirectCast(docs(1).Controls(0), PelroRix.frmEditor).AddNewSub("Extra", "sub", "", "")
            docs(1).Open()
            Assert.Contains("Extra", m.SubList.Items.Cast(Of String))
            docs(0).Open()
            Assert.DoesNotContain("Extra", m.SubList.Items.Cast(Of String))
            Assert.Equal({0, 1, 2}, docs.Select(Function(d) d.TabIndex).ToArray)
        Finally
            Quit(m)
        End Try
    End Sub
End Class
