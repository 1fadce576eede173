Imports System.IO
Imports macroxeditor

''' <summary>The dialogs and the control that the library offers a calling program beside the Functions tree.</summary>
Public Class LibraryTests
    <Fact>
    Public Sub MessageDialogGivesTheLineOfTheTypedText()
        Respond(Of frmMessage)(Sub(f)
                                   ' The dialog opens with the passed text hi; the typed text is
                                   ' appended to it, and OK gives the Message line.
                                   f.TextBox1.AppendText(" there")
                                   f.Button1.PerformClick()
                               End Sub)
        Assert.Equal("Message(""hi there"")", MCXeditor.mcxMessage("hi"))
    End Sub

    <Fact>
    Public Sub WindowBrowserGivesTheTitleChosenAmongTheProgramsWindows()
        Dim target As New Form With {.Text = "Calc"}
        target.Show()
        Try
            ' frmWindowBrowser is shown directly; its responder, queued before ShowDialog, chooses
            ' Calc among the listed window titles, and ReturnValue still holds the title after the
            ' dialog closes.
            Dim browser As New frmWindowBrowser
            Respond(Of frmWindowBrowser)(Sub(f)
                                             f.WindowListBox.SelectedItem = "Calc"
                                             f.Button1.PerformClick()
                                         End Sub)
            browser.ShowDialog()
            Assert.Equal("Calc", browser.ReturnValue)
        Finally
            target.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MouseDialogRecordsTheButtonsAndShiftOverAnotherWindow()
        ' The dialog opens at a cascading point on the screen's diagonal: the other window is clear of it.
        Dim target As New Form With {.Text = "Calc", .StartPosition = FormStartPosition.Manual, .Location = New Point(1000, 50), .Size = New Size(250, 200)}
        target.Show()
        Try
            ' The responder moves the pointer into the Calc window at (1100, 150) and clicks left,
            ' right and middle in turn; the assertion expects a line for each in that order, then
            ' a ClickL at the same point after the Shift press, each line ending in vbCrLf.
            Dim mouse As New frmMouse
            Respond(Of frmMouse)(Sub(f)
                                     f.CheckBox1.Checked = True
                                     Cursor.Position = New Point(1100, 150)
                                     Pause(200)
                                     For Each button As Integer In {1, 3, 2}
                                         ButtonOnDisplay(button, True)
                                         ButtonOnDisplay(button, False)
                                         Pause(200)
                                     Next
                                     PressOnDisplay(&HFFE1) ' Shift_L
                                     Pause(200)
                                     f.Button1.PerformClick()
                                 End Sub)
            mouse.ShowDialog()
            Assert.Equal(String.Concat({"ClickL", "ClickR", "ClickM", "ClickL"}.Select(Function(fn) fn & "(1100,150)" & vbCrLf)), mouse.ReturnValue)
        Finally
            target.Close()
        End Try
    End Sub

    <Fact>
    Public Sub WebBrowserGivesBackThePageOpenedWithGo()
        Dim page As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".html")
        File.WriteAllText(page, "<html><body><p id=""a"">hi</p></body></html>")
        ' The page's file path is turned into a file URI, the text typed into the dialog and
        ' expected back in the line.
        Dim url As String = New Uri(page).AbsoluteUri
        Respond(Of frmWebBrowser)(Sub(f)
                                      ' Button2 opens the typed URL; once the dialog is closed,
                                      ' the BrowserOpen line holds that URL and ends in vbCrLf.
                                      f.TextBox1.Text = url
                                      f.Button2.PerformClick()
                                      ' Without a window manager the sizable dialog has no title bar to close it with.
                                      f.Close()
                                  End Sub)
        Assert.Equal("BrowserOpen(""" & url & """)" & vbCrLf, MCXeditor.mcxWebBrowser())
    End Sub

    <Fact>
    Public Sub PictureBoxGivesTheDraggedAreaAtTheSourcesSize()
        ' The box is hosted on a shown form so that PointToScreen and the pointer events from the
        ' X display reach PictureBox1.
        Dim box As New comEnPiBox
        Dim host As New Form With {.StartPosition = FormStartPosition.Manual, .Location = New Point(100, 100)}
        host.Controls.Add(box)
        host.Show()
        Pause()
        Try
            ' The picture shows the source at a tenth of its size.
            box.SourceImage = New Bitmap(box.PictureBox1.Width * 10, box.PictureBox1.Height * 10)
            ' The drag runs from (10, 10) to (60, 50) on the picture, 50 by 40 picture pixels,
            ' which at ten times the scale gives 500 by 400.
            Cursor.Position = box.PictureBox1.PointToScreen(New Point(10, 10))
            Pause(100)
            ButtonOnDisplay(1, True)
            Pause(100)
            Cursor.Position = box.PictureBox1.PointToScreen(New Point(60, 50))
            Pause(100)
            ButtonOnDisplay(1, False)
            Pause(100)
            box.ConfirmSelection.PerformClick()
            Assert.Equal(New Size(500, 400), box.SelectArea.Size)
            ' A drag that ends outside the picture is cut at the source's edge.
            ButtonOnDisplay(1, True)
            Pause(100)
            Cursor.Position = box.PictureBox1.PointToScreen(New Point(box.PictureBox1.Width + 40, 20))
            Pause(100)
            ButtonOnDisplay(1, False)
            Pause(100)
            box.ConfirmSelection.PerformClick()
            Dim cut As Bitmap = box.SelectArea
            Assert.Equal(New Size(box.PictureBox1.Width * 10 - 600, 300), cut.Size)
            ' After Clear Mark there is nothing to confirm: the last area stays.
            box.ClearMark.PerformClick()
            box.ConfirmSelection.PerformClick()
            ' SelectArea must still be the same bitmap object as the one given by the last
            ' confirm.
            Assert.Same(cut, box.SelectArea)
        Finally
            host.Close()
        End Try
    End Sub
End Class
