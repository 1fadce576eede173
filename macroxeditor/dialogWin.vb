' Builds an input dialog from a list of element descriptions. Callers queue elements with the Add
' methods and SetOptional. When the form loads, DrawElements turns each queued DialogElement into
' a caption label plus an input control on the panel pan, stacking the rows downward. Each input
' control is named after its element, so GetPanel lets a caller find values by name. Browse and
' play buttons find their paired text box through a shared Tag or Name, and their click handlers
' write the chosen path back into that box.
Imports System.IO
Public Class dialogWin
    Public ReturnValue As String
    ''' <summary>
    ''' Ordered queue of elements to draw: the order of the Add calls is the top-to-bottom order of
    ''' the rows. FileBrowser and FileBrowserSave also search it by Name to fetch each element's
    ''' filter.
    ''' </summary>
    Public ElementList As New List(Of DialogElement)
    ''' <summary>
    ''' Base folder whose res subfolder supplies the file names for Res elements. GetLocalRes and
    ''' ResBrowser both read it, so it must be set before Load whenever a Res element is queued.
    ''' </summary>
    Public myDevFolder As String
    ''' <summary>
    ''' Becomes the window caption when the form loads; changing it afterwards does not change the
    ''' title.
    ''' </summary>
    Public myFunction As String
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub dialogWin_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' Cancelling the event suppresses the default help behaviour, so clicking the caption bar
        ' help button does nothing.
        e.Cancel = True
    End Sub

    Private Sub dialogWin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub dialogWin_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Escape closes the dialog, just as the two buttons do.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub dialogWin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = myFunction

        ' Layout happens only once, here. Every Add call and SetOptional must therefore come
        ' before the form is shown, because elements added later are never drawn.
        DrawElements()

    End Sub

    ''' <summary>
    ''' Click handler for a Folder element's browse button. The button and its text box carry the
    ''' same Tag, the panel's control count when that element was drawn, so the first text box with
    ''' an equal Tag is the partner.
    ''' </summary>
    Sub FolderBrowser(ByVal sender As Object, ByVal e As EventArgs)
        For Each oControl As Object In pan.Controls
            If TypeOf (oControl) Is TextBox Then
                If oControl.tag = sender.tag Then
                    Dim FBrowser As New FolderBrowserDialog()
                    ' Opening at the current text lets the user start from the folder that is
                    ' already typed or defaulted.
                    FBrowser.SelectedPath = oControl.text
                    ' On cancel the loop ends and the text box keeps its old value. On OK the
                    ' chosen path is written and the method returns.
                    If FBrowser.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        Exit For
                    End If
                    oControl.text = FBrowser.SelectedPath
                    Exit Sub
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Click handler for the browse buttons of Files and Audio elements. It pairs the button with
    ''' its text box by Tag, as FolderBrowser does, then shows an open-file dialog and writes the
    ''' chosen full path into the box on OK.
    ''' </summary>
    Sub FileBrowser(ByVal sender As Object, ByVal e As EventArgs)
        For Each oControl As Object In pan.Controls
            If TypeOf (oControl) Is TextBox Then
                If oControl.tag = sender.tag Then
                    Dim FBrowser As New OpenFileDialog()
                    FBrowser.InitialDirectory = oControl.text
                    ' The filter comes from the element whose Name equals the text box's Name.
                    ' Find returns the first match, so element names should be unique within one
                    ' dialog, or a later element gets an earlier one's filter.
                    FBrowser.Filter = ElementList.Find(Function(el) el.Name = oControl.Name).Filter
                    If FBrowser.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        Exit For
                    End If
                    oControl.text = FBrowser.FileName
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pairing and filter lookup as FileBrowser, but it shows a save dialog, so the returned
    ''' name may be a file that does not exist yet.
    ''' </summary>
    Sub FileBrowserSave(ByVal sender As Object, ByVal e As EventArgs)
        For Each oControl As Object In pan.Controls
            If TypeOf (oControl) Is TextBox Then
                If oControl.tag = sender.tag Then
                    Dim FBrowser As New SaveFileDialog()
                    FBrowser.InitialDirectory = oControl.text
                    FBrowser.Filter = ElementList.Find(Function(el) el.Name = oControl.Name).Filter
                    If FBrowser.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        Exit For
                    End If
                    oControl.text = FBrowser.FileName
                    Exit For
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Click handler for an Audio element's play button, which shares its Tag with that element's
    ''' text box.
    ''' </summary>
    Sub PlayAudio(ByVal sender As Object, ByVal e As EventArgs)
        For Each oControl As Object In pan.Controls
            If TypeOf (oControl) Is TextBox Then
                If oControl.tag = sender.tag Then
                    ' Plays whatever path is currently typed in the paired text box. Only WAV data
                    ' plays; any other file, or none, is reported.
                    Try
                        My.Computer.Audio.Play(oControl.text)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    Exit For
                End If
            End If
        Next
    End Sub



    ''' <summary>
    ''' Lists the file names in the res subfolder of myDevFolder for autocompletion, without their
    ''' directory part. The folder is created first so GetFiles never meets a missing directory. An
    ''' empty folder yields an empty collection.
    ''' </summary>
    Function GetLocalRes() As AutoCompleteStringCollection
        Dim myResFolder As String = myDevFolder & "\res"
        If Not Directory.Exists(myResFolder) Then
            Directory.CreateDirectory(myResFolder)
        End If
        Dim acl As New AutoCompleteStringCollection
        Dim FileName As String
        For Each FileName In Directory.GetFiles(myResFolder)
            acl.Add(Path.GetFileName(FileName))
        Next
        Return acl
    End Function

    ''' <summary>
    ''' Click handler for a Res element's button. Unlike the other browse buttons, this button's Tag
    ''' holds the element Name, so the partner is found by comparing the text box's Name instead of
    ''' its Tag.
    ''' </summary>
    Sub ResBrowser(ByVal sender As Object, ByVal e As EventArgs)
        For Each oControl As Object In pan.Controls
            If TypeOf (oControl) Is TextBox Then
                If oControl.name = sender.tag Then
                    ' frmRes gets the same res folder that GetLocalRes lists. Only an OK result
                    ' copies its ReturnValue into the text box.
                    Dim tWin As New frmRes
                    tWin.ResFolder = Me.myDevFolder & "\res"
                    If tWin.ShowDialog <> Windows.Forms.DialogResult.OK Then
                        Exit For
                    End If
                    oControl.text = tWin.ReturnValue
                    Exit Sub
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies a Hashtable into a two-column DataTable so the entries can be ordered by value, which
    ''' a Hashtable cannot do. Columns created without a type hold strings, so the sort is textual:
    ''' the values "9" and "10" come out as "10", then "9".
    ''' </summary>
    Private Function SortHashtable(ByVal oHash As Hashtable) As DataView
        Dim oTable As DataTable = New DataTable
        oTable.Columns.Add(New DataColumn("key"))
        oTable.Columns.Add(New DataColumn("value"))
        Dim ait As DictionaryEntry
        For Each ait In oHash
            Dim oRow As DataRow = oTable.NewRow
            oRow.Item("key") = ait.Key
            oRow.Item("value") = ait.Value
            oTable.Rows.Add(oRow)
        Next
        Dim oView As DataView = New DataView(oTable)
        oView.Sort = "value ASC"
        Return oView
    End Function
    ''' <summary>
    ''' Turns ElementList into controls on pan, top to bottom. For each element it places a caption
    ''' label at x 0 and the input control just right of it, offset by the label's width (100 for a
    ''' new Label). It then moves iTop down 25 pixels, with extra height for TextArea and isOptional
    ''' rows. Finally it sizes the form to fit all rows.
    ''' </summary>
    Sub DrawElements()
        Dim iTop As Integer, iWidth As Integer, iWidthCombo As Integer
        ' Rows start just below the title label, with a 5 pixel gap.
        iTop = pan.Location.Y + lblTitle.Height + 5
        iWidth = 350
        iWidthCombo = 250

        For Each e As DialogElement In ElementList
            ' The control count before this element's controls are added becomes the pairing key
            ' for its browse and play buttons. Each drawn element adds at least one control, so
            ' the next element sees a larger count and the keys stay distinct. For example, if pan
            ' starts empty and the first element is Text (label plus box), a following Folder
            ' element gets key 2.
            Dim iCount As Integer = pan.Controls.Count
            If e.ElementType = DialogElement.enumELementType.Res Then
                Dim lblRes As New Windows.Forms.Label
                lblRes.Location = New Point(0, iTop)
                lblRes.Text = e.Caption
                pan.Controls.Add(lblRes)
                Dim acl As AutoCompleteStringCollection = GetLocalRes()
                Dim myText As New TextBox
                myText.Name = e.Name
                myText.Text = e.DefaultValue
                myText.Width = iWidth
                myText.AutoCompleteSource = AutoCompleteSource.CustomSource
                myText.AutoCompleteMode = AutoCompleteMode.Suggest
                ' The Res box suggests the file names present in the res folder when the dialog is
                ' built; files added later are not suggested.
                myText.AutoCompleteCustomSource = GetLocalRes()
                myText.Location = New Point(lblRes.Location.X + lblRes.Width, lblRes.Location.Y)
                pan.Controls.Add(myText)

                Dim idFolder As New Button
                ' The Tag holds the element Name, which ResBrowser matches against the text box's
                ' Name.
                idFolder.Tag = e.Name
                idFolder.Text = "..."
                idFolder.Width = 35
                idFolder.Location = New Point(myText.Location.X + myText.Width + 2, myText.Location.Y - 2)
                pan.Controls.Add(idFolder)

                AddHandler idFolder.Click, AddressOf ResBrowser

            End If
            If e.ElementType = DialogElement.enumELementType.Combo Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)

                Dim myCombo As New ComboBox
                myCombo.Name = e.Name
                ' An editable combo accepts free text; otherwise the user can only pick an item
                ' from ValueList.
                If e.isEditable = True Then
                    myCombo.DropDownStyle = ComboBoxStyle.DropDown
                Else
                    myCombo.DropDownStyle = ComboBoxStyle.DropDownList
                End If
                For Each o As Object In e.ValueList
                    myCombo.Items.Add(o)
                Next
                ' Here DefaultValue is an index into ValueList, not a text. It must be -1 or less
                ' than the item count, otherwise setting SelectedIndex throws.
                myCombo.SelectedIndex = e.DefaultValue
                myCombo.Width = iWidthCombo
                myCombo.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                pan.Controls.Add(myCombo)
            End If
            If e.ElementType = DialogElement.enumELementType.WinList Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)


                Dim myCombo As New ComboBox
                myCombo.Name = e.Name
                myCombo.DropDownStyle = ComboBoxStyle.DropDown


                Dim acl As New AutoCompleteStringCollection
                ' The hashtable from GetWindowList is sorted by value, and those values fill both
                ' the drop-down items and the autocomplete list.
                Dim oHash As Hashtable = mcx5.MCX5.GetWindowList("")
                Dim oView As DataView = SortHashtable(oHash)
                For i As Long = 0 To oView.Count - 1
                    Dim Value As String
                    Value = oView(i).Item("value")

                    myCombo.Items.Add(Value)
                    acl.Add(Value)
                Next

                'combo
                myCombo.AutoCompleteSource = AutoCompleteSource.CustomSource
                myCombo.AutoCompleteCustomSource = acl


                myCombo.AutoCompleteMode = AutoCompleteMode.Suggest
                ' Text is set instead of SelectedIndex, so the default does not have to be in the
                ' list. The DropDown style also accepts any typed value.
                myCombo.Text = e.DefaultValue
                myCombo.Width = iWidthCombo
                myCombo.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                pan.Controls.Add(myCombo)

            End If
            If e.ElementType = DialogElement.enumELementType.URL Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)

                Dim myText As New TextBox
                myText.Name = e.Name
                myText.Text = e.DefaultValue
                myText.Width = iWidth
                myText.AutoCompleteMode = AutoCompleteMode.Suggest
                ' AllUrl suggests entries from the system's URL history and recently used lists.
                myText.AutoCompleteSource = AutoCompleteSource.AllUrl
                myText.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                pan.Controls.Add(myText)
            End If
            If e.ElementType = DialogElement.enumELementType.Text Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)

                Dim myText As New TextBox
                myText.Name = e.Name
                myText.Text = e.DefaultValue
                myText.Width = iWidth
                myText.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                pan.Controls.Add(myText)
            End If
            If e.ElementType = DialogElement.enumELementType.TextArea Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)

                Dim myText As New TextBox
                myText.Name = e.Name
                myText.Text = e.DefaultValue
                ' The multiline box spans the panel from the label's left edge and sits under its
                ' caption instead of beside it.
                myText.Width = pan.Width - lblText.Location.X
                myText.Multiline = True
                myText.ScrollBars = ScrollBars.Vertical
                myText.Height = 150
                myText.Location = New Point(lblText.Location.X, lblText.Location.Y + lblText.Height + 5)
                pan.Controls.Add(myText)
                ' Adds the box's 150 pixel height; together with the usual 25, the next row starts
                ' 175 pixels lower.
                iTop += 150
                ' With no accept button, Enter inside the multiline box inserts a line break
                ' instead of pressing a default button. This clears the accept button for the
                ' whole dialog, not just for this box.
                Me.AcceptButton = Nothing
            End If
            If e.ElementType = DialogElement.enumELementType.NR Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)

                Dim myNR As New TextBox
                myNR.Name = e.Name
                myNR.Text = e.DefaultValue
                ' Number fields are a narrow 50 pixel text box; nothing here limits the input to
                ' digits.
                myNR.Width = 50
                myNR.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                pan.Controls.Add(myNR)

                ' ValueText, when given, is shown right of the box in a font 2 points smaller. It
                ' sits 4 pixels lower so it lines up with the box's text.
                If e.ValueText <> "" Then
                    Dim lblValue As New Windows.Forms.Label
                    lblValue.Location = New Point(0, iTop)
                    lblValue.Text = e.ValueText
                    lblValue.Height = 10
                    lblValue.Location = New Point(myNR.Location.X + myNR.Width, lblText.Location.Y + 4)
                    Dim thisFont As New Font(lblValue.Font.FontFamily, lblValue.Font.Size - 2)
                    lblValue.Font = thisFont
                    pan.Controls.Add(lblValue)
                End If
            End If
            If e.ElementType = DialogElement.enumELementType.Folder Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)

                Dim myFolder As New TextBox
                myFolder.Name = e.Name
                myFolder.Text = e.DefaultValue
                myFolder.Width = iWidth
                myFolder.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                ' Folder boxes suggest only directories, while the file elements below suggest
                ' both files and directories.
                myFolder.AutoCompleteSource = AutoCompleteSource.FileSystemDirectories
                myFolder.AutoCompleteMode = AutoCompleteMode.Suggest
                ' The text box and its button share iCount as Tag, and FolderBrowser pairs them by
                ' it.
                myFolder.Tag = iCount
                pan.Controls.Add(myFolder)

                Dim idFolder As New Button
                idFolder.Tag = iCount
                idFolder.Text = "..."
                idFolder.Width = 35
                idFolder.Location = New Point(myFolder.Location.X + myFolder.Width + 2, myFolder.Location.Y - 2)
                pan.Controls.Add(idFolder)

                AddHandler idFolder.Click, AddressOf FolderBrowser

            End If

            If e.ElementType = DialogElement.enumELementType.Files Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)
                ' Each browse button takes the filter of its own element.
                Dim myFolder As New TextBox
                myFolder.Name = e.Name
                myFolder.Text = e.DefaultValue
                myFolder.Width = iWidth
                myFolder.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                myFolder.AutoCompleteSource = AutoCompleteSource.FileSystem
                myFolder.AutoCompleteMode = AutoCompleteMode.Suggest
                myFolder.Tag = iCount
                pan.Controls.Add(myFolder)

                Dim idFolder As New Button
                idFolder.Tag = iCount
                idFolder.Text = "..."
                idFolder.Width = 35
                idFolder.Location = New Point(myFolder.Location.X + myFolder.Width + 2, myFolder.Location.Y - 2)
                pan.Controls.Add(idFolder)

                ' Files and Audio elements share FileBrowser; only the filter stored on each
                ' element differs.
                AddHandler idFolder.Click, AddressOf FileBrowser

            End If
            If e.ElementType = DialogElement.enumELementType.FileSave Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)
                Dim myFolder As New TextBox
                myFolder.Name = e.Name
                myFolder.Text = e.DefaultValue
                myFolder.Width = iWidth
                myFolder.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                myFolder.AutoCompleteSource = AutoCompleteSource.FileSystem
                myFolder.AutoCompleteMode = AutoCompleteMode.Suggest
                myFolder.Tag = iCount
                pan.Controls.Add(myFolder)

                Dim idFolder As New Button
                idFolder.Tag = iCount
                idFolder.Text = "..."
                idFolder.Width = 35
                idFolder.Location = New Point(myFolder.Location.X + myFolder.Width + 2, myFolder.Location.Y - 2)
                pan.Controls.Add(idFolder)

                AddHandler idFolder.Click, AddressOf FileBrowserSave

            End If
            If e.ElementType = DialogElement.enumELementType.Audio Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                lblText.Text = e.Caption
                pan.Controls.Add(lblText)
                Dim myFolder As New TextBox
                myFolder.Name = e.Name
                myFolder.Text = e.DefaultValue
                myFolder.Width = iWidth
                myFolder.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                myFolder.AutoCompleteSource = AutoCompleteSource.FileSystem
                myFolder.AutoCompleteMode = AutoCompleteMode.Suggest
                myFolder.Tag = iCount
                pan.Controls.Add(myFolder)

                Dim idFolder As New Button
                idFolder.Tag = iCount
                idFolder.Text = "..."
                idFolder.Width = 35
                idFolder.Location = New Point(myFolder.Location.X + myFolder.Width + 2, myFolder.Location.Y - 2)
                Dim idPlay As New Button
                idPlay.Tag = iCount
                idPlay.Width = 20
                ' The play button shows a glyph from the Webdings font instead of an image.
                Dim webfont As New Font("Webdings", 13)
                idPlay.Font = webfont
                idPlay.Text = "4"
                idPlay.FlatStyle = FlatStyle.System
                idPlay.FlatAppearance.BorderSize = 0
                idPlay.TextAlign = ContentAlignment.MiddleCenter
                idPlay.Location = New Point(idFolder.Location.X + idFolder.Width + 2, idFolder.Location.Y)

                ' Both buttons share the text box's Tag: FileBrowser fills the box and PlayAudio
                ' plays whatever it holds.
                pan.Controls.Add(idFolder)
                pan.Controls.Add(idPlay)

                AddHandler idFolder.Click, AddressOf FileBrowser
                AddHandler idPlay.Click, AddressOf PlayAudio

            End If
            If e.ElementType = DialogElement.enumELementType.CheckBox Then
                Dim lblText As New Windows.Forms.Label
                lblText.Location = New Point(0, iTop)
                ' The blank label keeps the checkbox in the same column as the inputs of the other
                ' rows, since the caption is shown on the checkbox itself.
                lblText.Text = ""
                pan.Controls.Add(lblText)

                Dim myCheckbox As New CheckBox
                myCheckbox.Name = e.Name
                myCheckbox.Text = e.Caption
                myCheckbox.ThreeState = e.ThreeState
                myCheckbox.Checked = e.DefaultValue
                ' CheckState is set after Checked, so it decides the final state: 0 is unchecked,
                ' 1 is checked and 2 is indeterminate. The user can cycle to indeterminate only
                ' when ThreeState is on.
                myCheckbox.CheckState = e.DefaultValue
                myCheckbox.Width = iWidth
                myCheckbox.Location = New Point(lblText.Location.X + lblText.Width, lblText.Location.Y)
                pan.Controls.Add(myCheckbox)
            End If
            If e.ElementType = DialogElement.enumELementType.isOptional Then
                ' A separator row gets 15 extra pixels above it, so with the usual step it takes
                ' 40 pixels in total.
                iTop += 15
                Dim lblOptional As New Windows.Forms.Label
                lblOptional.Location = New Point(0, iTop)
                lblOptional.Text = "Optional"
                lblOptional.Font = New Font(lblOptional.Font.FontFamily, lblOptional.Font.Size, FontStyle.Bold)
                lblOptional.ForeColor = Color.Navy
                pan.Controls.Add(lblOptional)
                Dim lblLine As New Windows.Forms.Label
                ' The 1 pixel gray line runs beside the header at half the header's height. With
                ' the default label height of 23 that is iTop + 12, because 11.5 rounds to the
                ' nearest even integer.
                lblLine.Location = New Point(lblOptional.Location.X + lblOptional.Width, (iTop + lblOptional.Height / 2))

                lblLine.Height = 1
                lblLine.Text = ""
                lblLine.Width = iWidth
                lblLine.BackColor = Color.Gray
                pan.Controls.Add(lblLine)
            End If
            ' Fixed row step; taller controls rely on the extra height added in their own branch.
            iTop += 25

        Next
        ' The form height is the final row position plus room for Panel2 and a 50 pixel margin.
        ' For example, three Text rows add 75 to the starting iTop.
        Me.Height = iTop + pan.Location.X + Panel2.Height + 50

    End Sub
    ''' <summary>
    ''' Queues a separator element that sets only its type. DrawElements draws it as a bold
    ''' "Optional" header with a rule and no input control.
    ''' </summary>
    Sub SetOptional()
        Dim e As New DialogElement
        e.ElementType = DialogElement.enumELementType.isOptional
        ElementList.Add(e)
    End Sub
    Sub SetTitle(ByVal Title As String)
        ' Sets the header label directly, so it works before or after Load. The label's height is
        ' read once, when the layout starts.
        lblTitle.Text = Title
    End Sub
    ''' <summary>
    ''' Each Add method only records a DialogElement, and nothing is drawn until Load. Name becomes
    ''' the input control's name, and Caption becomes the label text.
    ''' </summary>
    Sub AddResTXT(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Name = Name
        e.Caption = Caption
        e.ElementType = DialogElement.enumELementType.Res
        e.DefaultValue = DefaultValue
        ElementList.Add(e)
    End Sub
    Sub AddURL(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Name = Name
        e.Caption = Caption
        e.ElementType = DialogElement.enumELementType.URL
        e.DefaultValue = DefaultValue
        ElementList.Add(e)
    End Sub
    Sub AddFolderTXT(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Name = Name
        e.Caption = Caption
        e.ElementType = DialogElement.enumELementType.Folder
        e.DefaultValue = DefaultValue
        ElementList.Add(e)
    End Sub
    ''' <summary>
    ''' Filter uses the file dialog syntax of description|pattern pairs, as in AddAudioTXT.
    ''' </summary>
    Sub AddFileTXT(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "", Optional ByVal Filter As String = "")
        Dim e As New DialogElement
        e.Name = Name
        e.Caption = Caption
        e.ElementType = DialogElement.enumELementType.Files
        e.DefaultValue = DefaultValue
        e.Filter = Filter
        ElementList.Add(e)
    End Sub
    Sub AddFileSaveTXT(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "", Optional ByVal Filter As String = "")
        Dim e As New DialogElement
        e.Name = Name
        e.Caption = Caption
        e.ElementType = DialogElement.enumELementType.FileSave
        e.DefaultValue = DefaultValue
        e.Filter = Filter
        ElementList.Add(e)
    End Sub
    ''' <summary>
    ''' Drawn as a file text box with a browse button and a play button beside it.
    ''' </summary>
    Sub AddAudioTXT(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Name = Name
        e.Caption = Caption
        e.ElementType = DialogElement.enumELementType.Audio
        e.DefaultValue = DefaultValue
        ' The browse button takes the filter stored on the element.
        e.Filter = "WAV|*.wav|MP3|*.mp3"
        ElementList.Add(e)
    End Sub 'Wav oder Mp3 Auswahl
    ''' <summary>
    ''' DefaultValue is shown as the box's text, and ValueText becomes a small label beside the box.
    ''' </summary>
    Sub AddNumber(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "", Optional ByVal ValueText As String = "")
        Dim e As New DialogElement
        e.Caption = Caption
        e.Name = Name
        e.ElementType = DialogElement.enumELementType.NR
        e.DefaultValue = DefaultValue
        e.ValueText = ValueText
        ElementList.Add(e)
    End Sub
    Sub AddTXT(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Caption = Caption
        e.Name = Name
        e.ElementType = DialogElement.enumELementType.Text
        e.DefaultValue = DefaultValue
        ElementList.Add(e)
    End Sub
    ''' <summary>
    ''' Drawing this element clears the form's accept button; see DrawElements.
    ''' </summary>
    Sub AddTXTarea(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Caption = Caption
        e.Name = Name
        e.ElementType = DialogElement.enumELementType.TextArea
        e.DefaultValue = DefaultValue
        ElementList.Add(e)
    End Sub
    ''' <summary>
    ''' DefaultValue is a CheckState number (0, 1 or 2); the value 2, indeterminate, suits
    ''' checkboxes with ThreeState on.
    ''' </summary>
    Sub AddCheckbox(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As Short = 0, Optional ByVal ThreeState As Boolean = False)
        Dim e As New DialogElement
        e.Caption = Caption
        e.Name = Name
        e.ElementType = DialogElement.enumELementType.CheckBox
        e.DefaultValue = DefaultValue
        e.ThreeState = ThreeState
        ElementList.Add(e)
    End Sub
    ''' <summary>
    ''' DefaultValue is an index into ValueList and must be within range when the dialog is drawn.
    ''' isEditable lets the user type values that are not in the list.
    ''' </summary>
    Sub AddCombo(ByVal Name As String, ByVal Caption As String, ByVal ValueList As ArrayList, Optional ByVal DefaultValue As Integer = 0, Optional ByVal isEditable As Boolean = False)
        Dim e As New DialogElement
        e.Caption = Caption
        e.Name = Name
        e.ValueList = ValueList
        e.ElementType = DialogElement.enumELementType.Combo
        e.DefaultValue = DefaultValue
        e.isEditable = isEditable
        ElementList.Add(e)
    End Sub
    ''' <summary>
    ''' The list is filled at draw time from the sorted window list, and DefaultValue is placed as
    ''' the initial text.
    ''' </summary>
    Sub AddWindowList(ByVal Name As String, ByVal Caption As String, Optional ByVal DefaultValue As String = "")
        Dim e As New DialogElement
        e.Caption = Caption
        e.Name = Name
        e.ElementType = DialogElement.enumELementType.WinList
        e.DefaultValue = DefaultValue
        ElementList.Add(e)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Gives callers the panel that holds the generated controls. Each input control's Name equals
    ''' its element's Name, while the generated labels and buttons are given no Name.
    ''' </summary>
    Function GetPanel() As Panel
        Return pan
    End Function

    Private Sub pan_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pan.Paint

    End Sub
End Class
