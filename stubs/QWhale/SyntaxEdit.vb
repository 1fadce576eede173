' Stand-in for the QWhale editor control (a commercial library no registry serves), built on the
' WinForms RichTextBox: the members PelroRix calls. Lines given a line style show in its colours;
' when the text changes the Lexer reparses it; WordSpell is raised for the word at the caret when
' the user ends a word with Space or Enter.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports QWhale.Common
Imports QWhale.Syntax.Parsers

Namespace QWhale.Editor.TextSource
    Public Enum IndentOptions
        None
        AutoIndent
        SmartIndent
    End Enum

    Public Class WordSpellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Word As String

        Public Sub New(ByVal word As String)
            Me.Word = word
        End Sub
    End Class

    Public Delegate Sub WordSpellEvent(ByVal sender As Object, ByVal e As WordSpellEventArgs)

    ''' <summary>The text an editor shows, with its undo history, bookmarks and line styles.</summary>
    Public Class TextSource
        Inherits Component
        Friend Editor As QWhale.Editor.SyntaxEdit
        Private _text As String = ""
        Private UpdateCount As Integer = 0
        Public ReadOnly Property BookMarks As New BookMarks
        Public ReadOnly Property LineStyles As New TextLineStyles(Me)
        Public Property HighlightHyperText As Boolean
        Public Property IndentOptions As IndentOptions

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property Text As String
            Get
                If Editor IsNot Nothing Then Return Editor.Text
                Return _text
            End Get
            Set(ByVal value As String)
                If Editor IsNot Nothing Then Editor.Text = value Else _text = value
            End Set
        End Property

        ''' <summary>The editor's text before each change, and the texts undone.</summary>
        Private ReadOnly UndoStack As New Stack(Of String), RedoStack As New Stack(Of String)
        Private LastText As String = ""
        Private Restoring As Boolean = False

        ''' <summary>Called by the editor after each change of its text.</summary>
        Friend Sub Changed()
            If Restoring OrElse Editor.Text = LastText Then Exit Sub
            UndoStack.Push(LastText)
            RedoStack.Clear()
            LastText = Editor.Text
        End Sub

        ''' <summary>A text set as a whole starts a new history.</summary>
        Friend Sub Reset()
            If Restoring Then Exit Sub
            UndoStack.Clear()
            RedoStack.Clear()
            LastText = Editor.Text
        End Sub

        Private Sub Restore(ByVal [from] As Stack(Of String), ByVal [to] As Stack(Of String))
            If Editor Is Nothing OrElse [from].Count = 0 Then Exit Sub
            [to].Push(Editor.Text)
            Restoring = True
            Editor.Text = [from].Pop()
            Editor.Select(Editor.TextLength, 0)
            Restoring = False
            LastText = Editor.Text
        End Sub

        Public Sub Undo()
            Restore(UndoStack, RedoStack)
        End Sub

        Public Sub Redo()
            Restore(RedoStack, UndoStack)
        End Sub

        ''' <summary>
        ''' BeginUpdate only counts nesting in this stub, so text changes made before the matching
        ''' EndUpdate still repaint and reparse straight away; QWhale's editor instead holds back
        ''' repainting until the last EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
            UpdateCount += 1
        End Sub

        Public Sub EndUpdate()
            UpdateCount = Math.Max(0, UpdateCount - 1)
            If UpdateCount = 0 AndAlso Editor IsNot Nothing Then Editor.Invalidate()
        End Sub
    End Class

    Public Class BookMarks
        Inherits List(Of Integer)

        Public Sub ClearAllBookMarks()
            Clear()
        End Sub
    End Class

    ''' <summary>Which line shows in which of the editor's line styles.</summary>
    Public Class TextLineStyles
        Private Owner As TextSource
        Friend ReadOnly Styles As New Dictionary(Of Integer, Integer)

        Friend Sub New(ByVal owner As TextSource)
            Me.Owner = owner
        End Sub

        Public Function GetLineStyle(ByVal line As Integer) As Integer
            If Styles.ContainsKey(line) Then Return Styles(line)
            Return -1
        End Function

        Public Sub SetLineStyle(ByVal line As Integer, ByVal style As Integer)
            Styles(line) = style
            If Owner.Editor IsNot Nothing Then Owner.Editor.Invalidate()
        End Sub

        Public Sub Clear()
            Styles.Clear()
            If Owner.Editor IsNot Nothing Then Owner.Editor.Invalidate()
        End Sub
    End Class
End Namespace

Namespace QWhale.Editor
    Public Enum SelectionType
        None
        Stream
        Block
    End Enum

    <Flags()> Public Enum LineStyleOptions
        None = 0
        BeyondEol = 1
        HideCursor = 2
    End Enum

    <Flags()> Public Enum GutterOptions
        None = 0
        PaintLineNumbers = 1
        PaintLinesOnGutter = 8
        PaintBookMarks = 16
        PaintLineModificators = 64
    End Enum

    <Flags()> Public Enum SeparatorOptions
        None = 0
        SeparateLines = 1
    End Enum

    <Flags()> Public Enum OutlineOptions
        None = 0
        DrawOutlines = 2
        AllowOutlining = 4
    End Enum

    Public Class LineStyle
        Public Name As String
        Public ForeColor As Color
        Public BackColor As Color
        Public BorderColor As Color
        Public ImageIndex As Integer
        Public Options As LineStyleOptions
    End Class

    ''' <summary>The line styles an editor knows; a style is referred to by its index.</summary>
    Public Class LineStyles
        Inherits List(Of LineStyle)

        Public Function AddLineStyle(ByVal name As String, ByVal foreColor As Color, ByVal backColor As Color, ByVal borderColor As Color, ByVal imageIndex As Integer, ByVal options As LineStyleOptions) As Integer
            Add(New LineStyle With {.Name = name, .ForeColor = foreColor, .BackColor = backColor, .BorderColor = borderColor, .ImageIndex = imageIndex, .Options = options})
            Return Count - 1
        End Function
    End Class

    ' Settings the designer sets; the control keeps them.
    Public Class Braces
        Public Property ForeColor As Color
        Public Property UseRoundRect As Boolean
    End Class

    ''' <summary>
    ''' This stub stores these gutter values but draws no gutter, so line numbers and bookmarks
    ''' never appear; QWhale's editor paints them in its gutter as Options selects.
    ''' </summary>
    Public Class Gutter
        Public Property LineNumbersAlignment As StringAlignment
        Public Property LineNumbersBackColor As Color
        Public Property LineNumbersForeColor As Color
        Public Property LineNumbersLeftIndent As Integer
        Public Property LineNumbersRightIndent As Integer
        Public Property Options As GutterOptions
    End Class

    Public Class LineSeparator
        Public Property ContentDividerColor As Color
        Public Property HighlightBackColor As Color
        Public Property HighlightForeColor As Color
        Public Property LineColor As Color
        Public Property Options As SeparatorOptions
    End Class

    ''' <summary>
    ''' This stub only stores these outlining values and never draws or folds outlines; QWhale's
    ''' editor can collapse outlined blocks when outlining is allowed.
    ''' </summary>
    Public Class Outlining
        Public Property AllowOutlining As Boolean
        Public Property OutlineOptions As OutlineOptions
    End Class

    Public Class HyperText
        Public Property HighlightHyperText As Boolean
    End Class

    ''' <summary>The editor's lines by number; setting one replaces that line.</summary>
    Public Class EditLines
        Private Edit As SyntaxEdit

        Friend Sub New(ByVal edit As SyntaxEdit)
            Me.Edit = edit
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Edit.TextLines.Length
            End Get
        End Property

        Default Public Property Item(ByVal index As Integer) As String
            Get
                Dim l() As String = Edit.TextLines
                If index < 0 OrElse index >= l.Length Then Return ""
                Return l(index)
            End Get
            Set(ByVal value As String)
                If index >= Count Then
                    Edit.Select(Edit.TextLength, 0)
                    Edit.SelectedText = If(Edit.TextLength > 0, vbLf, "") & value
                Else
                    Edit.Select(Edit.GetFirstCharIndexFromLine(index), Item(index).Length)
                    Edit.SelectedText = value
                End If
            End Set
        End Property
    End Class

    Public Class Selection
        Private Edit As SyntaxEdit

        Friend Sub New(ByVal edit As SyntaxEdit)
            Me.Edit = edit
        End Sub

        Public Sub Cut()
            Edit.Cut()
        End Sub

        Public Sub Copy()
            Edit.Copy()
        End Sub

        Public Sub Paste()
            Edit.Paste()
        End Sub

        ''' <summary>Deletes the selection, or the character after the caret when nothing is selected.</summary>
        Public Sub Delete()
            If Edit.SelectionLength = 0 AndAlso Edit.SelectionStart < Edit.TextLength Then Edit.SelectionLength = 1
            Edit.SelectedText = ""
        End Sub

        Public Sub SelectAll()
            Edit.SelectAll()
        End Sub

        ''' <summary>Selects from (rect.X, rect.Y) to (rect.Right, rect.Bottom), columns and lines.</summary>
        Public Sub SetSelection(ByVal type As SelectionType, ByVal rect As Rectangle)
            Dim a As Integer = Edit.TextIndex(New Point(rect.X, rect.Y))
            Dim b As Integer = Edit.TextIndex(New Point(rect.Right, rect.Bottom))
            Edit.Select(a, Math.Max(0, b - a))
            Edit.ScrollToCaret()
        End Sub
    End Class

    ''' <summary>The first column and line the editor shows.</summary>
    Public Class Scrolling
        Private Edit As SyntaxEdit
        Public Property WindowOriginX As Integer

        Friend Sub New(ByVal edit As SyntaxEdit)
            Me.Edit = edit
        End Sub

        Public Property WindowOriginY As Integer
            Get
                If Not Edit.IsHandleCreated OrElse Edit.TextLength = 0 Then Return _y
                Return Edit.GetLineFromCharIndex(Edit.GetCharIndexFromPosition(New Point(1, 1)))
            End Get
            Set(ByVal value As Integer)
                _y = value
                Dim caret As Integer = Edit.SelectionStart
                Edit.Select(Edit.TextLength, 0)
                Edit.ScrollToCaret()
                Edit.Select(Edit.TextIndex(New Point(0, value)), 0)
                Edit.ScrollToCaret()
                Edit.Select(caret, 0)
            End Set
        End Property
        Private _y As Integer
    End Class

    Public Class SyntaxEdit
        Inherits RichTextBox

        Public Event WordSpell As TextSource.WordSpellEvent
        Public ReadOnly Property Source As New Global.QWhale.Editor.TextSource.TextSource
        Public ReadOnly Property LineStyles As New LineStyles
        Public ReadOnly Property Lines As EditLines
        Public ReadOnly Property Selection As Selection
        Public ReadOnly Property Scrolling As Scrolling
        Public ReadOnly Property Braces As New Braces
        Public ReadOnly Property Gutter As New Gutter
        Public ReadOnly Property LineSeparator As New LineSeparator
        Public ReadOnly Property Outlining As New Outlining
        Public ReadOnly Property HyperText As New HyperText
        Public Property AutoCorrection As Boolean
        Public Property IndentOptions As TextSource.IndentOptions
        Public Property KeepCaretOnLostFocus As Boolean
        ''' <summary>Reparses the text whenever it changes.</summary>
        Public Property Lexer As VbParser

        Public Sub New()
            Lines = New EditLines(Me)
            Selection = New Selection(Me)
            Scrolling = New Scrolling(Me)
            Source.Editor = Me
            DetectUrls = False
            AcceptsTab = True
            HideSelection = False
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Public Shadows Property BorderStyle As EditBorderStyle
            Get
                Return CType(MyBase.BorderStyle, EditBorderStyle)
            End Get
            Set(ByVal value As EditBorderStyle)
                MyBase.BorderStyle = CType(value, System.Windows.Forms.BorderStyle)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
                If Source IsNot Nothing Then Source.Reset()
            End Set
        End Property

        Friend ReadOnly Property TextLines As String()
            Get
                Return MyBase.Lines
            End Get
        End Property

        ''' <summary>The first character index of a line of the text; RichTextBox's own counts the lines word wrap makes.</summary>
        Public Shadows Function GetFirstCharIndexFromLine(ByVal line As Integer) As Integer
            Dim t As String = Text, i As Integer = 0
            For n As Integer = 1 To line
                i = t.IndexOf(ControlChars.Lf, i) + 1
            Next
            Return i
        End Function

        ''' <summary>The line of the text that holds a character index, wrapped or not.</summary>
        Public Shadows Function GetLineFromCharIndex(ByVal index As Integer) As Integer
            Dim t As String = Text
            Return t.Substring(0, Math.Min(Math.Max(index, 0), t.Length)).Count(Function(c) c = ControlChars.Lf)
        End Function

        ''' <summary>The caret: X column, Y line.</summary>
        Public Property Position As Point
            Get
                Return TextPoint(SelectionStart)
            End Get
            Set(ByVal value As Point)
                Me.Select(TextIndex(value), 0)
            End Set
        End Property

        ''' <summary>The character index of a column and line; past the last line, the end of the text.</summary>
        Friend Function TextIndex(ByVal p As Point) As Integer
            If p.Y >= TextLines.Length Then Return TextLength
            Return GetFirstCharIndexFromLine(p.Y) + Math.Min(p.X, Lines(p.Y).Length)
        End Function

        ''' <summary>Opens an empty line below the caret line and moves the caret there.</summary>
        Public Sub NewLineBelow()
            Dim y As Integer = Position.Y
            Me.Select(TextIndex(New Point(Integer.MaxValue, y)), 0)
            SelectedText = vbLf
        End Sub

        ''' <summary>Inserts text at the caret; the caret ends after it.</summary>
        Public Sub InsertBlock(ByVal text As String)
            SelectedText = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Sub

        Public Shadows Function SaveFile(ByVal path As String) As Boolean
            Try
                File.WriteAllText(path, Text)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shadows Sub LoadFile(ByVal path As String)
            Text = File.ReadAllText(path)
        End Sub

        ''' <summary>The column and line at a point of the control.</summary>
        Public Function ScreenToText(ByVal x As Integer, ByVal y As Integer) As Point
            Return TextPoint(GetCharIndexFromPosition(New Point(x, y)))
        End Function

        ''' <summary>The column and line of a character index.</summary>
        Private Function TextPoint(ByVal index As Integer) As Point
            Dim line As Integer = GetLineFromCharIndex(index)
            Return New Point(index - GetFirstCharIndexFromLine(line), line)
        End Function

        ''' <summary>After the control paints its text, the lines that have a line style are drawn in its colours.</summary>
        Protected Overrides Sub WndProc(ByRef m As Message)
            MyBase.WndProc(m)
            If m.Msg <> &HF OrElse Source.LineStyles.Styles.Count = 0 Then Exit Sub
            Using g As Graphics = CreateGraphics()
                For Each ls As KeyValuePair(Of Integer, Integer) In Source.LineStyles.Styles
                    If ls.Key < 0 OrElse ls.Key >= TextLines.Length OrElse ls.Value < 0 OrElse ls.Value >= LineStyles.Count Then Continue For
                    Dim p As Point = GetPositionFromCharIndex(GetFirstCharIndexFromLine(ls.Key))
                    Using b As New SolidBrush(LineStyles(ls.Value).BackColor)
                        g.FillRectangle(b, 0, p.Y, ClientSize.Width, Font.Height)
                    End Using
                    TextRenderer.DrawText(g, Lines(ls.Key), Font, p, LineStyles(ls.Value).ForeColor, TextFormatFlags.NoPrefix)
                Next
            End Using
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            Source.Changed()
            If Lexer IsNot Nothing Then
                Lexer.Strings.Clear()
                Lexer.Strings.AddRange(TextLines)
                Lexer.ReparseText()
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>A shortcut of the form's menu goes to the menu first, as the text box would otherwise take Ctrl+Z, Ctrl+H, ...</summary>
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            Dim f As Form = TryCast(TopLevelControl, Form)
            Dim item As ToolStripMenuItem = If(f Is Nothing OrElse f.MainMenuStrip Is Nothing, Nothing, FindShortcut(f.MainMenuStrip.Items, keyData))
            If item Is Nothing OrElse Not item.Enabled Then Return MyBase.ProcessCmdKey(msg, keyData)
            item.PerformClick()
            Return True
        End Function

        Private Shared Function FindShortcut(ByVal items As ToolStripItemCollection, ByVal keyData As Keys) As ToolStripMenuItem
            For Each it As ToolStripMenuItem In items.OfType(Of ToolStripMenuItem)()
                If it.ShortcutKeys = keyData AndAlso keyData <> Keys.None Then Return it
                Dim found As ToolStripMenuItem = FindShortcut(it.DropDownItems, keyData)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse e.Modifiers <> Keys.None OrElse (e.KeyCode <> Keys.Space And e.KeyCode <> Keys.Enter) Then Exit Sub
            Dim p As Point = Position
            Dim before As String = Lines(p.Y).Substring(0, Math.Min(p.X, Lines(p.Y).Length))
            Dim start As Integer = before.Length
            Do While start > 0 AndAlso (Char.IsLetterOrDigit(before(start - 1)) Or before(start - 1) = "_"c)
                start -= 1
            Loop
            If start = before.Length Then Exit Sub
            ' The key is held back and applied after the handlers, unless one of them replaced the word.
            ' The caret is then put after it: where the line wraps, Mono's SelectedText leaves it in front.
            e.SuppressKeyPress = True
            Dim key As String = If(e.KeyCode = Keys.Space, " ", vbLf)
            Dim word As String = before.Substring(start)
            BeginInvoke(New MethodInvoker(Sub()
                                              Dim old As String = Text, at As Integer = SelectionStart
                                              RaiseEvent WordSpell(Me, New TextSource.WordSpellEventArgs(word))
                                              If Text = old Then SelectedText = key : Me.Select(at + 1, 0)
                                              Focus()
                                          End Sub))
        End Sub

        Public Sub DisplaySearchDialog()
            Using d As New EditorDialog(Me, False)
                d.ShowDialog(FindForm)
            End Using
        End Sub

        Public Sub DisplayReplaceDialog()
            Using d As New EditorDialog(Me, True)
                d.ShowDialog(FindForm)
            End Using
        End Sub

        Public Sub DisplayGotoLineDialog()
            Dim s As String = InputBox("Line number (1 - " & Math.Max(1, TextLines.Length) & "):", "Go to line", CStr(Position.Y + 1))
            Dim n As Integer
            If Integer.TryParse(s, n) AndAlso n >= 1 Then
                Position = New Point(0, n - 1)
                ScrollToCaret()
            End If
        End Sub

        Public Sub DisplayEditorSettingsDialog()
            Using d As New FontDialog
                d.Font = Font
                d.ShowApply = False
                If d.ShowDialog(FindForm) = DialogResult.OK Then Font = d.Font
            End Using
            WordWrap = MsgBox("Wrap long lines?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Editor settings") = MsgBoxResult.Yes
        End Sub

        ''' <summary>Selects the next occurrence of what after the caret, from the top when none follows.</summary>
        Public Function FindNext(ByVal what As String) As Boolean
            If what = "" Then Return False
            Dim i As Integer = Text.IndexOf(what, SelectionStart + SelectionLength, StringComparison.CurrentCultureIgnoreCase)
            If i < 0 Then i = Text.IndexOf(what, StringComparison.CurrentCultureIgnoreCase)
            If i < 0 Then Return False
            Me.Select(i, what.Length)
            ScrollToCaret()
            Return True
        End Function
    End Class

    ''' <summary>The find and replace dialog.</summary>
    Friend Class EditorDialog
        Inherits Form
        Private Edit As SyntaxEdit
        Private txtFind As New TextBox
        Private txtReplace As New TextBox
        Private WithEvents btnFind As New Button
        Private WithEvents btnReplace As New Button
        Private WithEvents btnReplaceAll As New Button

        Public Sub New(ByVal edit As SyntaxEdit, ByVal replace As Boolean)
            Me.Edit = edit
            Text = If(replace, "Replace", "Find")
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(330, If(replace, 92, 64))
            Dim lbl As New Label With {.Text = "Find what:", .Location = New Point(8, 11), .AutoSize = True}
            txtFind.SetBounds(90, 8, 232, 20)
            txtFind.Text = edit.SelectedText
            btnFind.Text = "Find next"
            btnFind.SetBounds(90, 34, 90, 24)
            Controls.AddRange({lbl, txtFind, btnFind})
            If replace Then
                Controls.Add(New Label With {.Text = "Replace with:", .Location = New Point(8, 37), .AutoSize = True})
                txtReplace.SetBounds(90, 34, 232, 20)
                btnFind.Top = 62
                btnReplace.Text = "Replace"
                btnReplace.SetBounds(186, 62, 65, 24)
                btnReplaceAll.Text = "All"
                btnReplaceAll.SetBounds(257, 62, 65, 24)
                Controls.AddRange({txtReplace, btnReplace, btnReplaceAll})
            End If
            AcceptButton = btnFind
        End Sub

        Private Sub btnFind_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFind.Click
            If Not Edit.FindNext(txtFind.Text) Then MsgBox("'" & txtFind.Text & "' was not found.", MsgBoxStyle.Information, Text)
        End Sub

        Private Sub btnReplace_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReplace.Click
            If String.Equals(Edit.SelectedText, txtFind.Text, StringComparison.CurrentCultureIgnoreCase) AndAlso txtFind.Text <> "" Then Edit.SelectedText = txtReplace.Text
            btnFind_Click(sender, e)
        End Sub

        Private Sub btnReplaceAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReplaceAll.Click
            Edit.Select(0, 0)
            Do While Edit.FindNext(txtFind.Text) AndAlso Edit.SelectionStart >= 0
                Edit.SelectedText = txtReplace.Text
                If Edit.Text.IndexOf(txtFind.Text, Edit.SelectionStart, StringComparison.CurrentCultureIgnoreCase) < 0 Then Exit Do
            Loop
        End Sub
    End Class
End Namespace
