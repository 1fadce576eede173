' These shared functions each build one line of macro script text, which the caller receives as a
' String. Most show a dialogWin with named fields, read the values back by name through GetControl
' on the dialog's panel, and join them into a call with quoted arguments. When the dialog does not
' return OK, control reaches End Function and the result is Nothing. The mouse-position functions
' instead run ClickWaitLoop, which installs the mouse and keyboard hooks and waits until a handler
' sets the shared ClickEnded flag; the shared ClickFunction and ClickAborted values set by the
' handlers are read once the loop returns.
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Threading
Imports macroxeditor.MacroX

Partial Public Class MCXeditor

    ''' <summary>
    ''' The shared myDevFolder is copied onto the dialog before it is shown. The resource name is
    ''' placed between quotes, so a name res becomes GetResource("res").
    ''' </summary>
    Public Shared Function mcxGetResource() As String
        Dim d As New dialogWin
        d.myDevFolder = myDevFolder
        d.myFunction = "GetResource"
        d.SetTitle("Read a resource")
        d.AddResTXT("res", "Resource", "")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "GetResource(""" & GetControl(p, "res").Text & """)"
            Return txt
        End If
    End Function

    ''' <summary>
    ''' The generated line assigns the file contents to a script variable named txt, for example txt
    ''' = FileRead("C:\a.log", "UTF8").
    ''' </summary>
    Public Shared Function mcxFileRead() As String

        Dim d As New dialogWin
        d.SetTitle("Read the contents of a file")
        d.AddFileTXT("source", "File", "", "Text files|*.txt;*.log|All files|*.*")
        d.myFunction = "FileRead"
        d.SetOptional()
        Dim coding As New ArrayList
        coding.AddRange(New String() {"Default", "ASCII", "Unicode", "UTF32", "UTF7", "UTF8"})
        d.AddCombo("encoding", "Encoding", coding, 0, False)
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "txt = FileRead(""" & GetControl(p, "source").Text & """"

            ' "Default" is item 0 and is preselected, so an untouched combo adds no encoding
            ' argument and the script call keeps only the file name.
            Dim c As Object = GetControl(p, "encoding").Text
            If Not c = "Default" Then
                txt &= ", """ & c & """"
            End If
            txt &= ")"

            Return txt
        End If
    End Function

    Public Shared Function mcxFileWrite() As String
        Dim d As New dialogWin
        d.SetTitle("Write a text to a file")
        d.AddFileSaveTXT("source", "File", "", "Text files|*.txt;*.log|All files|*.*")
        d.AddTXTarea("txt", "Text", "")
        d.SetOptional()
        Dim coding As New ArrayList
        coding.AddRange(New String() {"Default", "ASCII", "Unicode", "UTF32", "UTF7", "UTF8"})
        d.AddCombo("encoding", "Encoding", coding, 0, False)

        d.myFunction = "FileWrite"
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            Dim t As String = GetControl(p, "txt").Text
            ' Each line break in the typed text is turned into closing quote, & vbCrLf &, and
            ' reopening quote, so a two-line text a/b becomes "a" & vbCrLf & "b" and the whole
            ' call stays on one script line.
            t = t.Replace(vbCrLf, """ & vbCrLf & """)
            ' The file name and the rebuilt text are both wrapped in quotes here; the encoding
            ' follows only when it is not "Default", as in FileRead.
            txt &= "FileWrite(""" & GetControl(p, "source").Text & """, " & """" & t & """"
            Dim c As Object = GetControl(p, "encoding").Text
            If Not c = "Default" Then
                txt &= ", """ & c & """"
            End If
            txt &= ")"

            Return txt
        End If
    End Function

    ''' <summary>
    ''' The overwrite named argument is added only when the box is checked, so an unchecked box
    ''' yields FileCopy("a","b") and leaves the default to the script function.
    ''' </summary>
    Public Shared Function mcxFileCopy() As String
        Dim d As New dialogWin
        d.SetTitle("Copy files")
        d.AddFileTXT("source", "Source", "", "")
        d.AddFileTXT("target", "Target", "", "")
        d.SetOptional()
        d.AddCheckbox("overwrite", "Overwrite", 0, False)
        d.myFunction = "FileCopy"
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "FileCopy(""" & GetControl(p, "source").Text & """"
            txt &= ",""" & GetControl(p, "target").Text & """"
            Dim cbox As CheckBox = GetControl(p, "overwrite")
            If cbox.Checked Then txt &= ",overwrite:=True"
            txt &= ")"

            Return txt
        End If
    End Function

    ''' <summary>
    ''' Same shape as mcxFileDelete: a path or pattern plus an optional subFolders:=True when the
    ''' box is checked.
    ''' </summary>
    Public Shared Function mcxFileRecycle() As String
        Dim d As New dialogWin
        d.SetTitle("Move Files to Recycle Bin")
        d.AddFileTXT("srch", "File", "", "")
        d.SetOptional()
        d.AddCheckbox("subfolders", "Sub Folders", 0, False)
        d.myFunction = "FileRecycle"
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "FileRecycle(""" & GetControl(p, "srch").Text & """"
            Dim cbox As CheckBox = GetControl(p, "subfolders")
            If cbox.Checked Then txt &= ",subFolders:=True"
            txt &= ")"

            Return txt
        End If
    End Function

    ''' <summary>
    ''' The subFolders named argument appears only when checked; otherwise the call carries the
    ''' single quoted path.
    ''' </summary>
    Public Shared Function mcxFileDelete() As String

        Dim d As New dialogWin
        d.SetTitle("Delete files")
        d.AddFileTXT("srch", "File", "", "")
        d.SetOptional()
        d.AddCheckbox("subfolders", "Sub Folders", 0, False)
        d.myFunction = "FileDelete"
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "FileDelete(""" & GetControl(p, "srch").Text & """"
            Dim cbox As CheckBox = GetControl(p, "subfolders")
            If cbox.Checked Then txt &= ",subFolders:=True"
            txt &= ")"

            Return txt
        End If
    End Function

    ''' <summary>
    ''' Each size box adds its own named argument only when its text is not empty, and the number is
    ''' inserted unquoted. With Recursive checked and 1024 in the second box:
    ''' FileFind("C:\x",Recursive:=True,FileSizeSmaller:=1024).
    ''' </summary>
    Public Shared Function mcxFileFind() As String

        Dim d As New dialogWin
        d.SetTitle("Find files")
        d.AddFolderTXT("srch", "Search for", "")
        d.SetOptional()
        d.AddCheckbox("recursive", "Recursive", 0, False)
        d.AddNumber("size1", "Size exact", "", "Bytes")
        d.AddNumber("size2", "Size smaller than", "", "Bytes")
        d.AddNumber("size3", "Size bigger than", "", "Bytes")
        d.myFunction = "FileFind"
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "FileFind(""" & GetControl(p, "srch").Text & """"
            Dim cbox As CheckBox = GetControl(p, "recursive")
            If cbox.Checked Then txt &= ",Recursive:=True"
            If Not GetControl(p, "size1").Text = "" Then txt &= ",FileSize:=" & GetControl(p, "size1").Text
            If Not GetControl(p, "size2").Text = "" Then txt &= ",FileSizeSmaller:=" & GetControl(p, "size2").Text
            If Not GetControl(p, "size3").Text = "" Then txt &= ",FileSizeBigger:=" & GetControl(p, "size3").Text
            txt &= ")"

            Return txt
        End If

    End Function

    ''' <summary>
    ''' Only the target file name is asked for; the generated call is Screenshot("file") with no
    ''' further arguments.
    ''' </summary>
    Public Shared Function mcxScreenshot() As String

        Dim d As New dialogWin
        d.myFunction = "Screenshot"
        d.SetTitle("Create a screenshot")
        d.AddFileSaveTXT("file", "Save as", "", "JPG|*.jpg")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim f As String = GetControl(p, "file").text
            Dim txt As String = ""
            txt &= "Screenshot(""" & f & """)"
            Return txt
        End If

    End Function


    ''' <summary>
    ''' Same as mcxScreenshot but emits ScreenshotActive with the chosen file name.
    ''' </summary>
    Public Shared Function mcxScreenshotActive() As String

        Dim d As New dialogWin
        d.myFunction = "ScreenshotActive"
        d.SetTitle("Create a screenshot for the active window")
        d.AddFileSaveTXT("file", "Save as", "", "JPG|*.jpg")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim f As String = GetControl(p, "file").text
            Dim txt As String = ""
            txt &= "ScreenshotActive(""" & f & """)"
            Return txt
        End If

    End Function


    ''' <summary>
    ''' The chosen bitmap path is the single quoted argument of ClickPicture.
    ''' </summary>
    Public Shared Function mcxClickPicture() As String

        Dim d As New dialogWin
        d.myFunction = "ClickPicture"
        d.SetTitle("Searches for a graphic part on the screen and clicks it")
        d.AddFileTXT("file", "File", "", "BMP|*.bmp")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim f As String = GetControl(p, "file").text
            Dim txt As String = ""
            txt &= "ClickPicture(""" & f & """)"
            Return txt
        End If

    End Function

    ''' <summary>
    ''' The result is assigned to the script variable pos. The big picture is optional: when its
    ''' field is empty only the small picture is passed, as pos = FindPicture("s.bmp").
    ''' </summary>
    Public Shared Function mcxFindPicture() As String

        Dim d As New dialogWin
        d.myFunction = "FindPicture"
        d.SetTitle("Search for a small picture inside a big picture and return the position")
        d.AddFileTXT("file1", "Small picture", "", "BMP|*.bmp")
        d.SetOptional()
        d.AddFileSaveTXT("file2", "Big picture", "", "BMP|*.bmp")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim filesmall As String = GetControl(p, "file1").text
            Dim filebig As String = GetControl(p, "file2").text
            Dim txt As String = ""
            txt &= "pos = FindPicture(""" & filesmall & """"
            If Not filebig = "" Then txt &= ",""" & filebig & """"
            txt &= ")"
            Return txt
        End If

    End Function

    ''' <summary>
    ''' The save dialog offers JPG, PNG and GIF; the chosen path is passed unchanged in quotes.
    ''' </summary>
    Public Shared Function mcxWebcamSavePicture() As String

        Dim d As New dialogWin
        d.myFunction = "WebcamSavePicture"
        d.SetTitle("Take a picture from the webcam")
        d.AddFileSaveTXT("file", "Save as", "", "JPG|*.jpg|PNG|*.png|GIF|*.gif")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim f As String = GetControl(p, "file").text
            Dim txt As String = ""
            txt &= "WebcamSavePicture(""" & f & """)"
            Return txt
        End If
    End Function

    Public Shared Function mcxBlockInput() As String

        Dim d As New dialogWin
        d.myFunction = "BlockInput"
        d.SetTitle("Disable or enable the keyboard and mouse")
        d.AddCheckbox("block", "Disable", 1, False)
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            ' Concatenating the Boolean Checked value writes the word True or False into the
            ' script, giving BlockInput(True) or BlockInput(False).
            txt &= "BlockInput(" & GetControl(p, "block").checked & ")"
            Return txt
        End If
    End Function

    ''' <summary>
    ''' LogShow and LogHide need no input and return a fixed call.
    ''' </summary>
    Public Shared Function mcxLogShow() As String
        Return "LogShow()"
    End Function

    Public Shared Function mcxLogHide() As String
        Return "LogHide()"
    End Function


    ''' <summary>
    ''' The text is quoted as typed; unlike mcxFileWrite, line breaks are not rewritten because
    ''' AddTXT gives a single-line field.
    ''' </summary>
    Public Shared Function mcxLog() As String

        Dim d As New dialogWin
        d.myFunction = "Log"
        d.SetTitle("Write a text to the log window")
        d.AddTXT("text", "Text", "")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            txt &= "Log(""" & GetControl(p, "text").Text & """)"
            Return txt
        End If

    End Function


    ''' <summary>
    ''' The script text comes from frmCurColor.ReturnValue after its modal dialog closes. The three
    ''' color functions differ only in FunctionID: left unset here, 2 for the watch variant and 1
    ''' for the wait variant.
    ''' </summary>
    Public Shared Function mcxCurColor() As String

        Dim f As New frmCurColor
        f.ShowDialog()
        Return f.ReturnValue

    End Function

    Public Shared Function mcxCurColorWatch() As String

        Dim f As New frmCurColor
        f.FunctionID = 2
        f.ShowDialog()
        Return f.ReturnValue

    End Function

    Public Shared Function mcxCurColorWait() As String

        Dim f As New frmCurColor
        f.FunctionID = 1
        f.ShowDialog()
        Return f.ReturnValue

    End Function

    ''' <summary>
    ''' The mouse button commands are returned without parentheses or coordinates.
    ''' </summary>
    Public Shared Function mcxMouseDownL() As String
        Return "MouseDownL"
    End Function

    Public Shared Function mcxMouseDownM() As String
        Return "MouseDownM"
    End Function

    Public Shared Function mcxMouseDownR() As String
        Return "MouseDownR"
    End Function

    Public Shared Function mcxMouseUpL() As String
        Return "MouseUpL"
    End Function

    Public Shared Function mcxMouseUpM() As String
        Return "MouseUpM"
    End Function

    Public Shared Function mcxMouseUpR() As String
        Return "MouseUpR"
    End Function


    ''' <summary>
    ''' The mouse handlers record which click command to emit and set ClickEnded, which is what lets
    ''' ClickWaitLoop leave its loop.
    ''' </summary>
    Private Shared Sub ClickEnd_LEFT()
        ClickFunction = "ClickL"
        ClickEnded = True
    End Sub

    Private Shared Sub ClickEnd_RIGHT()
        ClickFunction = "ClickR"
        ClickEnded = True
    End Sub

    Private Shared Sub ClickEnd_MIDDLE()
        ClickFunction = "ClickM"
        ClickEnded = True
    End Sub

    ''' <summary>
    ''' Any Ctrl key, left or right, counts as a left click, so a position can be taken without
    ''' pressing a mouse button. Escape ends the wait and sets ClickAborted. Other keys leave both
    ''' flags unchanged and the loop keeps running.
    ''' </summary>
    Private Shared Sub ClickEnd_KEYBOARD(ByVal k As KeyboardHook.VKeys)
        If k = KeyboardHook.VKeys.CONTROL Or k = KeyboardHook.VKeys.LCONTROL Or k = KeyboardHook.VKeys.RCONTROL Then
            ClickFunction = "ClickL"
            ClickEnded = True
        End If
        If k = KeyboardHook.VKeys.ESCAPE Then
            ClickEnded = True
            ClickAborted = True
        End If
    End Sub

    ''' <summary>
    ''' The cursor position is read after ClickWaitLoop has returned, so it is where the pointer is
    ''' at that moment. When the wait was aborted with Escape, the function returns Nothing.
    ''' </summary>
    Public Shared Function mcxClick() As String
        ClickWaitLoop()
        If Not ClickAborted Then
            Return ClickFunction & "(" & Cursor.Position.X & "," & Cursor.Position.Y & ")"
        End If
    End Function

    ''' <summary>
    ''' Same wait as mcxClick, but the command is always MousePos whichever button or key ended the
    ''' loop.
    ''' </summary>
    Public Shared Function mcxMousePos() As String
        ClickWaitLoop()
        If Not ClickAborted Then
            Return "MousePos(" & Cursor.Position.X & "," & Cursor.Position.Y & ")"
        End If
    End Function

    ''' <summary>
    ''' Same wait again, emitting DriveMouse with the current coordinates; Escape gives Nothing.
    ''' </summary>
    Public Shared Function mcxDriveMouse() As String
        ClickWaitLoop()
        If Not ClickAborted Then
            Return "DriveMouse(" & Cursor.Position.X & "," & Cursor.Position.Y & ")"
        End If
    End Function

    ''' <summary>
    ''' The handlers are attached before the hooks are installed and detached after they are
    ''' uninstalled, in matching pairs. Because of this, each call leaves no handler attached, and a
    ''' later call does not run the same handler twice.
    ''' </summary>
    Private Shared Sub ClickWaitLoop()

        ' Setup Mouse / Keyboard
        AddHandler MHook.LeftButtonDown, AddressOf ClickEnd_LEFT
        AddHandler MHook.RightButtonDown, AddressOf ClickEnd_RIGHT
        AddHandler MHook.MiddleButtonDown, AddressOf ClickEnd_MIDDLE
        AddHandler KHook.KeyUp, AddressOf ClickEnd_KEYBOARD
        MHook.Install()
        KHook.Install()

        Dim f As New frmCurPos
        f.Show()
        ' The flags are reset on every call; a ClickEnded left True by the previous wait would
        ' otherwise skip the loop at once and return the old result.
        ClickEnded = False
        ClickAborted = False
        Do While ClickEnded = False
            ' The small form sits 24 pixels right of and below the pointer so it does not cover
            ' the spot being picked: a cursor at 100,200 puts the form at 124,224. It is then
            ' sized to the label plus 2 pixels.
            f.Location = New Point(Cursor.Position.X + 24, Cursor.Position.Y + 24)
            f.Label1.Text = Cursor.Position.X & " x " & Cursor.Position.Y
            f.Width = f.Label1.Width + 2
            f.Height = f.Label1.Height + 2
            ' DoEvents processes pending messages so the form repaints and queued input events can
            ' reach the handlers. Sleep(1) keeps the loop from using a full processor core while
            ' it waits.
            Application.DoEvents()
            Thread.Sleep(1)
        Loop

        ' The position form is closed first, and the hooks and handlers are removed afterwards.
        f.Close()

        ' Uninstall Mouse / Keyboard
        MHook.Uninstall()
        KHook.Uninstall()
        RemoveHandler MHook.LeftButtonDown, AddressOf ClickEnd_LEFT
        RemoveHandler MHook.RightButtonDown, AddressOf ClickEnd_RIGHT
        RemoveHandler MHook.MiddleButtonDown, AddressOf ClickEnd_MIDDLE
        RemoveHandler KHook.KeyUp, AddressOf ClickEnd_KEYBOARD
    End Sub

    ''' <summary>
    ''' The ticks value is inserted unquoted and may be negative, as the hint shows.
    ''' </summary>
    Public Shared Function mcxMouseWheel() As String
        Dim d As New dialogWin

        d.myFunction = "MouseWheel"
        d.SetTitle("Rotate the mouse wheel")
        d.AddNumber("Ticks", "Ticks", "", "Example: 5 or -5")
        Dim coding As New ArrayList
        coding.AddRange(New String() {"Vertical", "Horizontal"})
        d.AddCombo("direction", "Direction", coding, 0, False)
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = ""
            Dim f As String = "MouseWheel"
            ' Index 1 is Horizontal, which switches the command name, so Horizontal with -5 ticks
            ' yields MouseWheelH(-5).
            If GetControl(p, "direction").selectedindex = 1 Then f = "MouseWheelH"
            txt &= f & "(" & GetControl(p, "Ticks").Text & ")"
            Return txt
        End If

    End Function

    ''' <summary>
    ''' The script shows the welcome message in a message box instead of just reading the value.
    ''' </summary>
    Public Shared Function mcxFTPWelcomeMessage() As String
        Return "MsgBox(FtpWelcomeMessage)"
    End Function


    ''' <summary>
    ''' A fixed command with no arguments and no parentheses.
    ''' </summary>
    Public Shared Function mcxFTPChangeToUpperDir() As String
        Return "FtpChangeToUpperDir"
    End Function

    ''' <summary>
    ''' The entered file name is quoted as the only argument, for example FtpDeleteFile("old.txt").
    ''' </summary>
    Public Shared Function mcxFTPDeleteFile() As String
        Dim d As New dialogWin

        d.myFunction = "FtpDeleteFile"
        d.SetTitle("Delete a file on the FTP server")
        d.AddTXT("value", "File", "")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = (GetControl(p, "value").text)
            Dim t As String = ""
            t &= "FtpDeleteFile(""" & txt & """)"
            Return t
        End If
    End Function

    ''' <summary>
    ''' Same shape as mcxFTPDeleteFile, but for a directory name.
    ''' </summary>
    Public Shared Function mcxFTPDeleteDirectory() As String

        Dim d As New dialogWin
        d.myFunction = "FtpDeleteDirectory"
        d.SetTitle("Delete a directory on the FTP server")
        d.AddTXT("value", "Directory", "")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = (GetControl(p, "value").text)
            Dim t As String = ""
            t &= "FtpDeleteDirectory(""" & txt & """)"
            Return t
        End If
    End Function

    Public Shared Function mcxFTPRename() As String

        Dim d As New dialogWin
        d.myFunction = "FtpRename"
        d.SetTitle("Rename a file or directory on the FTP server")
        d.AddTXT("value", "Old Name", "")
        d.AddTXT("value2", "New Name", "")
        If d.ShowDialog = DialogResult.OK Then
            Dim p As Panel = d.GetPanel
            Dim txt As String = (GetControl(p, "value").text)
            Dim txt2 As String = (GetControl(p, "value2").text)
            Dim t As String = ""
            ' Both names are quoted and separated by a comma and a space, as in FtpRename("a.txt",
            ' "b.txt").
            t &= "FtpRename(""" & txt & """" & ", """ & txt2 & """)"
            Return t
        End If
    End Function

End Class
