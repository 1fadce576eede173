' Builds single lines of macro script source text for a macro editor. Most public shared functions
' configure a dialogWin with a function name, a title and input fields. When the user confirms
' with OK, they read the entered values back from the dialog's panel through GetControl and join
' them into a call such as Name("value", Option := x). Functions that take no input return a fixed
' command string without showing a dialog. The shared field CommaSet links mcxSetFileAttribute and
' GetStateCheck for comma placement, and myDevFolder is passed on to the dialogs that work with
' project or resource folders.
Imports System.IO
Imports mcx5

Partial Public Class MCXeditor

    Private Shared ClickFunction As String
    Public Event CropEnd As CropEndEventHandler
    ''' <summary>
    ''' Shared folder path copied into dialogWin and frmRes just before they are shown, so whatever
    ''' value it holds at call time is what those dialogs receive.
    ''' </summary>
    Public Shared myDevFolder As String
    Public Shared Event ClickEnd As ClickEndEventHandler
    Private Shared ClickEnded As Boolean

    '--- Functions: Methods ---

    Public Shared Function mcxStop() As String
        ' Returns the bare keyword with no parentheses and no dialog.
        mcxStop = "STOP"
    End Function


    '--- Functions: Audio ---

    Public Shared Function mcxAudioPlay() As String

        ' The result is assigned only inside the OK branch, so a cancelled dialog leaves the
        ' String function at its default of Nothing.
        Dim d As New dialogWin

        d.myFunction = "AudioPlay"
        d.SetTitle("Play an audio file once")

        ' The key "value" is the name later passed to GetControl to find this field on the panel;
        ' the last argument is a file filter in description|pattern form.
        d.AddFileTXT("value", "File", "", "WAV|*.wav")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            ' Chr(34) is the double quote, so the path becomes a string literal in the script,
            ' e.g. C:\a.wav yields AudioPlay("C:\a.wav").
            Dim F As String = GetControl(P, "value").text

            ' The function's own name serves as the accumulator: it is reset to empty, then the
            ' call text is appended.
            mcxAudioPlay = ""
            mcxAudioPlay += "AudioPlay(" & Chr(34) & F & Chr(34) & ")"

        End If

    End Function


    Public Shared Function mcxAudioPlayWait() As String

        ' Same flow as mcxAudioPlay; only the emitted function name and the title differ.
        Dim d As New dialogWin

        d.myFunction = "AudioPlayWait"
        d.SetTitle("Play an audio file and pause the macro")

        d.AddFileTXT("value", "File", "", "WAV|*.wav")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            Dim F As String = GetControl(P, "value").text

            mcxAudioPlayWait = ""
            mcxAudioPlayWait += "AudioPlayWait(" & Chr(34) & F & Chr(34) & ")"

        End If

    End Function


    Public Shared Function mcxAudioPlayLoop() As String

        ' Same flow as mcxAudioPlay, emitting AudioPlayLoop instead.
        Dim d As New dialogWin

        d.myFunction = "AudioPlayLoop"
        d.SetTitle("Play audio file in a loop")

        d.AddFileTXT("value", "File", "", "WAV|*.wav")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            Dim F As String = GetControl(P, "value").text

            mcxAudioPlayLoop = ""
            mcxAudioPlayLoop += "AudioPlayLoop(" & Chr(34) & F & Chr(34) & ")"

        End If

    End Function


    Public Shared Function mcxPlaySystemSound() As String

        Dim d As New dialogWin

        d.myFunction = "PlaySystemSound"
        d.SetTitle("Play a system sound")

        Dim s As New ArrayList
        ' The list order fixes the emitted index: Asterisk 0, Beep 1, Exclamation 2, Hand 3,
        ' Question 4.
        s.AddRange({"Asterisk", "Beep", "Exclamation", "Hand", "Question"})

        d.AddCombo("sound", "Sound", s, 0)

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            ' The selected index is written, not the sound name, e.g. choosing Hand yields
            ' PlaySystemSound(3).
            Dim i As Integer = GetControl(P, "sound").SelectedIndex


            mcxPlaySystemSound = ""
            mcxPlaySystemSound += "PlaySystemSound(" & i & ")"

        End If

    End Function

    Public Shared Function mcxAudioRecord() As String

        Dim d As New dialogWin
        d.myFunction = "AudioRecord"

        d.SetTitle("Start an audio recording")

        d.AddFileSaveTXT("filename", "Save as", "", "WAV|*.wav")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            Dim F As String = GetControl(P, "filename").text

            mcxAudioRecord = ""
            mcxAudioRecord += "AudioRecord(" & Chr(34) & F & Chr(34) & ")"

        Else
            ' Unlike the other dialog builders here, which leave the result Nothing on cancel,
            ' this one returns an empty string.
            Return ""
        End If

    End Function

    Public Shared Function mcxAudioRecordStop() As String
        ' Fixed commands written with empty parentheses, unlike the Browser commands below, which
        ' are written as bare names.
        mcxAudioRecordStop = "AudioRecordStop()"
    End Function

    Public Shared Function mcxAudioStop() As String
        mcxAudioStop = "AudioStop()"
    End Function


    '--- Functions: Browser ---

    Public Shared Function mcxBrowserOpen() As String

        Dim d As New dialogWin
        d.myFunction = "BrowserOpen"
        d.SetTitle("Open a URL in the internal browser")

        d.AddURL("url", "URL", "")
        d.SetOptional()

        d.AddCheckbox("hidden", "Hidden", 0)

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxBrowserOpen = ""
            mcxBrowserOpen += "BrowserOpen(" & Chr(34) & GetControl(P, "url").text & Chr(34)

            ' The Hidden named argument is appended only when the box is ticked, e.g.
            ' BrowserOpen("x", Hidden := True); otherwise the output is BrowserOpen("x").
            If GetControl(P, "hidden").checked Then mcxBrowserOpen += ", Hidden := True"

            mcxBrowserOpen += ")"

        End If

    End Function

    Public Shared Function mcxBrowserClose() As String
        mcxBrowserClose = "BrowserClose"
    End Function

    Public Shared Function mcxBrowserWaitClose() As String
        mcxBrowserWaitClose = "BrowserWaitClose"
    End Function

    Public Shared Function mcxBrowserWaitLoaded() As String
        ' The emitted keyword is BrowserWaitLoad, which differs from this method's name.
        mcxBrowserWaitLoaded = "BrowserWaitLoad"
    End Function

    Public Shared Function mcxBrowserWaitSubmit() As String
        mcxBrowserWaitSubmit = "BrowserWaitSubmit"
    End Function

    Public Shared Function mcxBrowserSubmit() As String
        mcxBrowserSubmit = "BrowserSubmit"
    End Function


    Public Shared Function mcxBrowserSource1() As String

        Dim d As New dialogWin
        d.myFunction = "BrowserSource"
        d.SetTitle("Set the Browser source code")

        d.AddTXTarea("src", "Sourcecode", "")
        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxBrowserSource1 = ""
            Dim s As String = GetControl(P, "src").text
            mcxBrowserSource1 += "BrowserSource = "

            ' Splits only on carriage return, so for CRLF text "a", CRLF, "b" the pieces are "a"
            ' and a line feed followed by "b", and that line feed stays inside the second literal.
            Dim Zeilen() As String = s.Split(Chr(13))

            For i As Integer = 0 To Zeilen.Count - 1

                ' Each embedded quote is doubled to keep the literal valid, e.g. he"llo becomes
                ' "he""llo".
                mcxBrowserSource1 += Chr(34) & Zeilen(i).Replace("""", """""") & Chr(34)

                ' The pieces are joined with vbCr except after the last one, so lines a and b give
                ' BrowserSource = "a" & vbCr &"b"; an empty text area still gives BrowserSource =
                ' "".
                If i <> Zeilen.Count - 1 Then mcxBrowserSource1 += " & vbCr &"

            Next

        End If

    End Function

    Public Shared Function mcxBrowserSetValue() As String

        Dim d As New dialogWin
        d.myFunction = "BrowserSetValue"
        d.SetTitle("Set a value in the internal browser")

        d.AddTXT("frm", "Element", "")
        d.AddTXT("val", "Wert", "")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxBrowserSetValue = ""
            ' Both the element and the value have embedded quotes doubled before being wrapped in
            ' quotes.
            mcxBrowserSetValue += "BrowserSetValue(" & Chr(34) & GetControl(P, "frm").text.Replace("""", """""") & Chr(34) & ", " & Chr(34) & GetControl(P, "val").text.Replace("""", """""") & Chr(34) & ")"

        End If
    End Function

    Public Shared Function mcxBrowserClick() As String

        Dim d As New dialogWin
        d.myFunction = "BrowserClick"
        d.SetTitle("Click an element in the internal browser")

        d.AddTXT("frm", "Element", "")
        d.SetOptional()
        d.AddTXT("tagname", "Tagname", "")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxBrowserClick = ""
            Dim xTagname As String = GetControl(P, "tagname").text
            mcxBrowserClick += "BrowserClick(" & Chr(34) & GetControl(P, "frm").text & Chr(34)
            ' The blank test uses the trimmed text, but the untrimmed tag name is what gets
            ' written.
            If xTagname.Trim <> "" Then mcxBrowserClick += ", " & Chr(34) & xTagname & Chr(34)

            mcxBrowserClick += ")"

        End If

    End Function


    Public Shared Function mcxBrowserScreenshot() As String

        Dim d As New dialogWin
        d.myFunction = "BrowserScreenshot"
        d.SetTitle("Create a screenshot from the browser")

        d.AddFileTXT("file", "Save as", "", "")
        d.SetOptional()
        d.AddNumber("width", "Width", "", "px")
        d.AddNumber("height", "Height", "", "px")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxBrowserScreenshot = ""
            mcxBrowserScreenshot += "BrowserScreenshot(" & Chr(34) & GetControl(P, "file").text & Chr(34)

            Dim Width As String = GetControl(P, "width").text
            Dim Height As String = GetControl(P, "height").text

            ' Width and Height are each written only when their field is set.
            If Width <> "" Then
                ' The number text is inserted without quotes, e.g. 800 gives ", Width := 800".
                mcxBrowserScreenshot += ", Width := " & Width
            End If
            If Height <> "" Then
                mcxBrowserScreenshot += ", Height := " & Height
            End If

            mcxBrowserScreenshot += ")"

        End If

    End Function


    '--- Functions: Dialogs ---

    Public Shared CommaSet As Boolean = False
    ''' <summary>
    ''' The mouse and keyboard hooks below are created when the class's shared fields are
    ''' initialised, not on first use by a method.
    ''' </summary>
    Private Shared ClickAborted As Boolean = False
    Private Shared MHook As New MacroX.MouseHook
    Private Shared KHook As New MacroX.KeyboardHook


    '--- Functions: File System ---

    ' ---- FileSystem Attribute, Folder, Touch

    Public Shared Function mcxSetFileAttribute() As String

        Dim d As New dialogWin

        d.myFunction = "SetFileAttribute"
        d.SetTitle("Change the File attribute")

        d.AddFileTXT("file", "File", "", "")

        ' Each attribute box can end in a state that GetStateCheck ignores, which leaves that
        ' attribute out of the call entirely.
        d.AddCheckbox("readonly", "Read only", 2, True)
        d.AddCheckbox("hidden", "Hidden", 2, True)
        d.AddCheckbox("system", "System", 2, True)
        d.AddCheckbox("archive", "Archive", 2, True)

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxSetFileAttribute = ""
            mcxSetFileAttribute += "SetFileAttribute(" & Chr(34) & GetControl(P, "file").Text & Chr(34)

            Dim xReadOnly, xHidden, xSystem, xArchive As CheckBox

            xReadOnly = GetControl(P, "readonly")
            xHidden = GetControl(P, "hidden")
            xSystem = GetControl(P, "system")
            xArchive = GetControl(P, "archive")

            ' The file argument has already been written, so CommaSet starts True and the first
            ' attribute written gets a leading comma.
            CommaSet = True
            ' Passing True makes each attribute use 1/0 instead of True/False, e.g. read-only
            ' checked, hidden unchecked and the other two ignored gives
            ' SetFileAttribute("f",isReadOnly := 1,isHidden := 0).
            mcxSetFileAttribute += GetStateCheck(xReadOnly, "isReadOnly", True)
            mcxSetFileAttribute += GetStateCheck(xHidden, "isHidden", True)
            mcxSetFileAttribute += GetStateCheck(xSystem, "isSystem", True)
            mcxSetFileAttribute += GetStateCheck(xArchive, "isArchive", True)

            mcxSetFileAttribute += ")"

        End If
    End Function


    ''' <summary>
    ''' Returns one ParaName := value fragment, or an empty string when the box is neither checked
    ''' nor unchecked. It both reads and sets the shared CommaSet, so callers must set CommaSet
    ''' before the first call, and the result depends on the calls made earlier.
    ''' </summary>
    Private Shared Function GetStateCheck(chk As CheckBox, ParaName As String, Optional returnNumber As Boolean = False) As String

        GetStateCheck = ""

        Dim Bool1, Bool0 As String

        Bool1 = "True"
        Bool0 = "False"

        If returnNumber Then
            ' Assigning the integers to String variables converts them to the text "1" and "0".
            Bool1 = 1
            Bool0 = 0
        End If

        If chk.CheckState = CheckState.Checked Then

            If CommaSet = True Then
                GetStateCheck += ","
            End If

            GetStateCheck += ParaName & " := " & Bool1
            ' Once any fragment has been written, every later fragment is preceded by a comma.
            CommaSet = True

        ElseIf chk.CheckState = CheckState.Unchecked Then
            If CommaSet = True Then
                GetStateCheck += ","
            End If

            ' An unchecked box writes an explicit false value rather than being omitted, so only
            ' the third state leaves the attribute untouched.
            GetStateCheck += ParaName & " := " & Bool0
            CommaSet = True
        End If


    End Function

    ' ---- FileSystem File


    Public Shared Function mcxWaitFileDelete() As String

        Dim d As New dialogWin

        d.myFunction = "WaitFileDelete"
        d.SetTitle("Wait for a deletion of a file")

        d.AddFileTXT("file", "File", "", "")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxWaitFileDelete = ""
            mcxWaitFileDelete += "WaitFileDelete(" & Chr(34) & GetControl(P, "file").Text & Chr(34) & ")"

        End If
    End Function


    Public Shared Function mcxWaitFileChanged() As String

        Dim d As New dialogWin

        d.myFunction = "WaitFileChanged"
        d.SetTitle("Wait for the change of a file")

        d.AddFileTXT("file", "Datei", "", "")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxWaitFileChanged = ""
            mcxWaitFileChanged += "WaitFileChanged(" & Chr(34) & GetControl(P, "file").Text & Chr(34) & ")"

        End If
    End Function


    Public Shared Function mcxWaitFile() As String

        Dim d As New dialogWin

        d.myFunction = "WaitFile"
        d.SetTitle("Waits for a creation of a file")

        d.AddFileTXT("file", "Datei", "", "")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxWaitFile = ""
            mcxWaitFile += "WaitFile(" & Chr(34) & GetControl(P, "file").Text & Chr(34) & ")"

        End If
    End Function


    Public Shared Function mcxRun() As String

        Dim d As New dialogWin

        d.myFunction = "Run"
        d.SetTitle("Execute a program, call a document or URL")

        d.AddFileTXT("file", "File or Document", "", "")
        d.SetOptional()
        d.AddTXT("parameter", "Parameter", "")
        d.AddCheckbox("wait", "Wait for the closing", 0)

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()

            ' Read before the output is built; the flag adds WaitForExit only when it is True.
            Dim xwait As Boolean = GetControl(P, "wait").checked
            Dim xparameter As String = GetControl(P, "parameter").text

            mcxRun = ""
            mcxRun += "Run(" & Chr(34) & GetControl(P, "file").Text & Chr(34)

            If xparameter <> "" Then
                ' Only the parameter text has its quotes doubled; the file path is wrapped in
                ' quotes as it was entered.
                mcxRun += ", Parameter := " & Chr(34) & xparameter.Replace("""", """""") & Chr(34)
            End If

            If xwait = True Then
                mcxRun += ", WaitForExit := True"
            End If

            mcxRun += ")"

        End If
    End Function


    Public Shared Function mcxFileTouch() As String

        Dim d As New dialogWin

        d.myFunction = "FileTouch"
        d.SetTitle("Create an empty file or change the access time")

        d.AddFileTXT("file", "File", "", "")

        If d.ShowDialog = DialogResult.OK Then

            Dim P As Panel = d.GetPanel()
            mcxFileTouch = ""
            mcxFileTouch += "FileTouch(" & Chr(34) & GetControl(P, "file").Text & Chr(34) & ")"

        End If

    End Function

    ' ---- FileSystem Dialogs


    Public Shared Function mcxShowDirectoryDialog() As String

        Dim d As New dialogWin
        ' The dialog receives the development folder before its fields are added.
        d.myDevFolder = myDevFolder
        d.myFunction = "ShowDirectoryDialog"
        d.SetTitle("Show a directory listing dialog")
        d.SetOptional()
        d.AddFolderTXT("folder", "Default folder", "")

        If d.ShowDialog = DialogResult.OK Then
            Dim P As Panel = d.GetPanel()

            mcxShowDirectoryDialog = ""
            Dim s As String = GetControl(P, "folder").Text

            ' An empty folder field yields ShowDirectoryDialog() with no arguments instead of an
            ' empty quoted path.
            If s <> "" Then
                mcxShowDirectoryDialog += "ShowDirectoryDialog(" & Chr(34) & GetControl(P, "folder").Text & Chr(34)
                mcxShowDirectoryDialog += ")"
            Else
                mcxShowDirectoryDialog = "ShowDirectoryDialog()"
            End If

        End If

    End Function


    '--- Functions: Resources ---

    Public Shared Function ShowResDialog()
        ' Opens the resource window on myDevFolder; the function has no return type and never
        ' assigns a result, so it returns Nothing.
        Dim d As New frmRes
        d.ResFolder = myDevFolder

        d.ShowDialog()
    End Function


    ' Functions: Shell

    Public Shared Function mcxShowFileOpenDialog() As String

        Dim d As New dialogWin
        d.SetOptional()
        d.myFunction = "ShowFileOpenDialog"
        d.SetTitle("Show a ""File open"" dialog")
        d.AddFolderTXT("InitialDirectory", "Directory", "")
        d.AddTXT("Filter", "Filter", "")
        d.AddCheckbox("MultiSelect", "Multiple selection", 0)

        If d.ShowDialog = DialogResult.OK Then
            Dim P As Panel = d.GetPanel()

            mcxShowFileOpenDialog = ""
            mcxShowFileOpenDialog += "ShowFileOpenDialog("

            ' The name is misleading: it becomes True once any argument has been written, and from
            ' then on later arguments are preceded by a comma.
            Dim first As Boolean = False

            If GetControl(P, "InitialDirectory").Text <> "" Then
                ' With every field empty and the box unticked, the output is ShowFileOpenDialog();
                ' with only the filter *.txt and the box ticked it is ShowFileOpenDialog(Filter
                ' :="*.txt",MultiSelect :=True).
                mcxShowFileOpenDialog += "InitialDirectory :=" & Chr(34) & GetControl(P, "InitialDirectory").Text & Chr(34)
                first = True
            End If

            If GetControl(P, "Filter").Text <> "" Then
                If first Then mcxShowFileOpenDialog += ","
                mcxShowFileOpenDialog += "Filter :=" & Chr(34) & GetControl(P, "Filter").Text & Chr(34)
                first = True
            End If

            Dim xMultiSelect As CheckBox = GetControl(P, "MultiSelect")

            If xMultiSelect.Checked = True Then
                If first Then mcxShowFileOpenDialog += ","
                mcxShowFileOpenDialog += "MultiSelect :=True"
                first = True
            End If

            mcxShowFileOpenDialog += ")"

        End If

    End Function


    Public Shared Function mcxShowFileSaveDialog() As String

        Dim d As New dialogWin
        d.SetOptional()
        d.myFunction = "ShowFileSaveDialog"
        d.SetTitle("Show a ""file save"" dialog")
        d.AddFolderTXT("InitialDirectory", "Directory", "")
        d.AddTXT("Filter", "Filter", "")
        d.AddFileTXT("FileName", "File name", "", "")

        If d.ShowDialog = DialogResult.OK Then
            Dim P As Panel = d.GetPanel()

            mcxShowFileSaveDialog = ""
            mcxShowFileSaveDialog += "ShowFileSaveDialog("

            ' Same comma logic as in mcxShowFileOpenDialog, with FileName in place of MultiSelect
            ' as the third optional argument.
            Dim first As Boolean = False

            If GetControl(P, "InitialDirectory").Text <> "" Then
                mcxShowFileSaveDialog += "InitialDirectory :=" & Chr(34) & GetControl(P, "InitialDirectory").Text & Chr(34)
                first = True
            End If

            If GetControl(P, "Filter").Text <> "" Then
                If first Then mcxShowFileSaveDialog += ","
                mcxShowFileSaveDialog += "Filter :=" & Chr(34) & GetControl(P, "Filter").Text & Chr(34)
                first = True
            End If

            If GetControl(P, "FileName").Text <> "" Then
                If first Then mcxShowFileSaveDialog += ","
                ' The file name is written only when it is non-empty and follows a comma if either
                ' earlier argument was written.
                mcxShowFileSaveDialog += "FileName :=" & Chr(34) & GetControl(P, "FileName").Text & Chr(34)
                first = True
            End If

            mcxShowFileSaveDialog += ")"

        End If

    End Function


    Public Shared Function mcxEmptyRecycleBin() As String
        ' Fixed command with no parentheses and no dialog.
        mcxEmptyRecycleBin = "EmptyRecycleBin"
    End Function


    ' Functions: Source code

    Public Shared Function mcxSaveResource() As String

        Dim d As New dialogWin
        d.myDevFolder = myDevFolder
        d.myFunction = "SaveResource"
        d.SetTitle("Save an internal resource to the disk")
        ' The resource field uses the development folder passed to the dialog just above.
        d.AddResTXT("res", "Resource", "")
        d.AddFileSaveTXT("res2", "Save as", "", "")
        If d.ShowDialog = DialogResult.OK Then
            Dim P As Panel = d.GetPanel()

            mcxSaveResource = ""
            mcxSaveResource += "SaveResource(" & Chr(34) & GetControl(P, "res").Text & Chr(34)
            ' Inside a string literal a tripled quote yields one quote character, so this appends
            ' a comma and the quoted target path, e.g. SaveResource("logo.png","C:\x.png").
            mcxSaveResource += ",""" & GetControl(P, "res2").Text & """"
            mcxSaveResource += ")"
        End If
    End Function


End Class
