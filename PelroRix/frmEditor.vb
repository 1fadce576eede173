' A form for editing a macro program held as a list of named code items, showing one item at a
' time in the code editor, and for compiling and running the editor text in memory. GotoSub and
' PreSave write the editor text back into the current item before loading another item, and they
' set IgnoreChange so the reload does not count as an edit. CreateNewFile must run first, because
' those methods read myCurrentCode and look up the item named "Main". RunThread starts
' ThreadWorker on its own thread and waits on the shared ThreadWorking flag. It then calls
' ListErrors, which maps compiler error lines back to editor lines through LineOffset and fills
' the log that Loglist_DoubleClick uses to jump to a line.
Imports System.ComponentModel

Imports QWhale
Imports QWhale.Common
Imports QWhale.Editor
Imports QWhale.Syntax
Imports QWhale.Syntax.Parsers

Imports System.Reflection
Imports System.IO
Imports System.Threading

Public Class frmEditor

    Private classParser As VbClassBodyParser
    Private methodParser As VbMethodBodyParser
    Private partialParser As New VbParser()
    Private Const sPartialNamespaceName As String = "TestNamespace"
    Private Const sPartialClassName As String = "TestClass"
    Private Const sPartialMethodName As String = "TestMethod"

    Private isHoldingControl As Boolean = False
    ''' <summary>
    ''' RunThread starts a local thread of its own, so this field is not the thread it waits on.
    ''' </summary>
    Public TH As New System.Threading.Thread(AddressOf ThreadWorker)
    Private Thread1 As Boolean = Nothing
    Public ThreadWorking As Boolean = False

    ''' <summary>
    ''' Set by ThreadWorker when compilation fails, cleared by RunThread before each run, and read
    ''' by ListErrors afterwards.
    ''' </summary>
    Public CErrors As System.CodeDom.Compiler.CompilerErrorCollection
    ''' <summary>
    ''' One-based VB Collection that runs parallel to Loglist.Items and holds the editor line number
    ''' for each log entry (0 when there is none).
    ''' </summary>
    Dim LogListMeta As New Collection
    Const LineOffset = 29

    Public myFileName As String = ""
    Public myFullFileName As String = ""
    Public isNewFile As Boolean = True
    Public Changed As Boolean = False

    Public Event SourceChanged(ByVal fName As String)
    Public Event KeyWordDialog(ByVal kwd As String)

    Public PRO As New System.Diagnostics.Process

    ''' <summary>
    ''' Random folder key set in Load, which DeleteSub uses to build the path dev\&lt;myCode&gt;.
    ''' </summary>
    Public myCode As String

    Public myCodes As New List(Of CodeVault)
    Public myCurrentCode As CodeVault

    ''' <summary>
    ''' While True, SEdit_TextChanged neither raises SourceChanged nor sets Changed, so loading an
    ''' item's text is not treated as an edit.
    ''' </summary>
    Public IgnoreChange As Boolean = False

    Public isRunning As Boolean = False

    ''' <summary>
    ''' Utility function that allows synchronous raising of events and assynchronous cross-thread event raising.
    ''' </summary>
    Shared Sub Raise(ByVal [event] As [Delegate], ByVal data As Object())
        ' Each handler is checked on its own: a handler whose target is a control on another
        ' thread is queued with BeginInvoke and not awaited, while any other handler runs
        ' synchronously through DynamicInvoke.
        If [event] IsNot Nothing Then
            For Each target In [event].GetInvocationList()
                Dim syncInvoke = TryCast(target.Target, ISynchronizeInvoke)

                If syncInvoke IsNot Nothing AndAlso syncInvoke.InvokeRequired Then
                    syncInvoke.BeginInvoke(target, data)
                Else
                    target.DynamicInvoke(data)
                End If
            Next

        End If
    End Sub


    ''' <summary>
    ''' Updates the partial parser strings and definitions that are used in setting the method parser context.
    ''' </summary>
    Private Sub UpdatePartialParser()
        ' The strings are rebuilt from scratch each time, so repeated calls do not pile up
        ' duplicate definitions.
        partialParser.Strings.Clear()
        partialParser.Strings.Add("Imports System")
        partialParser.Strings.Add("Imports System.ComponentModel")
        partialParser.Strings.Add("Imports Microsoft.VisualBasic")
        partialParser.Strings.Add("Imports mcx5.*")
        partialParser.Strings.Add("Module Module1")
        partialParser.Strings.Add("Public args() as String")
        partialParser.Strings.Add("End Module")

        ' Must reparse text to notify registered parsers of definition changes.
        partialParser.ReparseText()
    End Sub
    Public Function DeleteSub(ByVal name As String) As Boolean

        ' Switching to Main first saves the editor text and moves the view off the item being
        ' removed. Indexing the query with (0) yields Nothing when no item matches, and then
        ' nothing is removed from the list.
        GotoSub("Main")
        Dim subList = From itm In myCodes Where itm.Name = name Select itm

        myCodes.Remove(subList(0))

        ' The relative path resolves against the process working directory, and the function
        ' returns True whether or not a file existed.
        Dim DevPath As String = "dev\" & myCode
        Dim SubFname As String = DevPath & "\" & name & ".vb"
        If File.Exists(SubFname) Then
            File.Delete(SubFname)
        End If
        Return True

    End Function
    Public Function AddNewSub(ByVal Name As String, ByVal Type As String, ByVal Parameter As String, ByVal ReturnType As String, _
                              Optional ByVal Code As String = "") As Boolean

        ' An empty name or a name already in myCodes returns False and adds nothing; indexing the
        ' query gives Nothing exactly when no item has that name.
        If Name = "" Then
            Return False
        End If
        Dim newItemList = From itm In myCodes Where itm.Name = Name Select itm

        If newItemList(0) Is Nothing Then

            Dim NewItem As New CodeVault
            With NewItem
                .Name = Name
                .Parameter = Parameter
                .ReturnType = ReturnType
                .Type = Type
                .Code = Code

            End With
            myCodes.Add(NewItem)
            Return True

        End If
        Return False
    End Function
    Public Sub PreSave()

        ' This stores the editor text and makes Main current, and SEdit shows Main's text, so a
        ' later switch or save stores it back into Main.
        myCurrentCode.Code = SEdit.Text
        Dim m = From itm In myCodes Where itm.Name = "Main" Select itm
        myCurrentCode = m(0)
        IgnoreChange = True
        SEdit.Text = myCurrentCode.Code
        IgnoreChange = False
    End Sub
    Public Sub GotoSub(ByVal subName As String)
        ' subName must name an existing item. The current text is saved first, so edits survive
        ' the switch.
        myCurrentCode.Code = SEdit.Text
        Dim m = From itm In myCodes Where itm.Name = subName Select itm
        myCurrentCode = m(0)
        IgnoreChange = True
        SEdit.Text = myCurrentCode.Code
        IgnoreChange = False

    End Sub



    Public Property SeditEnabled As Boolean
        Get
            Return SEdit.Enabled
        End Get

        Set(ByVal value As Boolean)
            ' Any exception while changing the colour or state is swallowed, so the setter never
            ' throws.
            Try
                If value = True Then
                    SEdit.BackColor = Color.White
                Else
                    SEdit.BackColor = SystemColors.ControlLight
                End If
                SEdit.Enabled = value


            Catch ex As Exception


            End Try


        End Set
    End Property

    Sub ThreadWorker()

        ' The editor text is compiled into an in-memory library, and its Main is called through
        ' reflection.
        Dim provider As New VBCodeProvider
        Dim cp As New CodeDom.Compiler.CompilerParameters
        cp.GenerateExecutable = False
        Dim FileRefs() As String = _
            {"System.Windows.Forms.dll", _
                    "System.Data.dll", _
                    "System.Drawing.dll", _
                    "Microsoft.VisualBasic.dll", _
                    "System.dll", "mcx5.dll"}
        cp.ReferencedAssemblies.AddRange(FileRefs)
        cp.GenerateInMemory = True

        cp.ReferencedAssemblies.Add("mcx5.dll")

        Dim s As New Microsoft.VisualBasic.Collection()

        s.Add("Option Strict Off")
        s.Add("Imports System")
        s.Add("Imports System.Resources")
        s.Add("Imports System.Reflection")

        s.Add("Imports System.Windows.Forms")
        s.Add("Imports System.Data")
        s.Add("Imports System.Data.OleDb")
        s.Add("Imports Microsoft.VisualBasic")
        s.Add("Imports mcx5.MCX5")
        s.Add("Imports mcx5")
        s.Add("Imports System.Threading")
        s.Add("Class Class1")
        s.Add("Public F as new Form")
        s.Add("Public B as new Button")
        s.Add("public shared MacroThread as new Threading.Thread(AddressOf RunCode)")
        s.Add("<STAThread()> _")
        s.Add("Public Shared Sub Main()")
        s.Add("RunCode()")
        s.Add("End Sub")
        s.Add("<STAThread()> _")
        s.Add("Public Shared Sub ShowForm()")
        s.Add("Dim F as new Form")
        s.Add("F.Text = ""ClientMacro""")
        s.Add("F.show")
        s.Add("RunCode()")
        s.Add("End Sub")
        s.Add("Public Shared Sub RunCode()")
        s.Add("Dim FTP As New MCXFTP")
        ' The editor text becomes the body of RunCode, so it must consist of statements valid
        ' inside a Sub. It can use the FTP variable declared just above.
        s.Add(SEdit.Text)
        s.Add("End Sub")
        s.Add("End Class")

        Dim codex = ""
        For Each line As String In s
            codex += line & Environment.NewLine
        Next

        Dim CResults = provider.CompileAssemblyFromSource(cp, codex)


        Try

            ' A failed compile only stores the errors; the UI work of showing them is left to the
            ' caller after the wait ends.
            If CResults.Errors.Count > 0 Then
                CErrors = CResults.Errors
            Else
                Dim ClassType As Type = CResults.CompiledAssembly.GetType("Class1")
                Dim MainMethod As MethodInfo = ClassType.GetMethod("Main")
                MainMethod.Invoke(Nothing, Nothing)

            End If
        Catch ex As Exception
            ' Runtime exceptions from the macro reach here wrapped by reflection, so the base
            ' exception's message is the one shown.
            MsgBox(ex.GetBaseException.Message)

        Finally
            ' Clearing the flag in Finally ends the caller's wait loop, whether the compile
            ' succeeds, fails or throws.
            ThreadWorking = False

        End Try
        ThreadWorking = False

    End Sub


    Sub RunThread2()



        ' The flag is set before the work item is queued, so the wait loop cannot see a stale
        ' False. This wait blocks the calling thread without pumping messages.
        ThreadWorking = True
        System.Threading.ThreadPool.QueueUserWorkItem(Sub() ThreadWorker())
        While ThreadWorking
            System.Threading.Thread.Sleep(100)
        End While

        ThreadPool.SetMaxThreads(0, 0)
        ThreadPool.SetMinThreads(0, 0)


        SeditEnabled = True
    End Sub
    Sub RunThread()

        Me.SEdit.Source.BookMarks.ClearAllBookMarks()
        Me.SEdit.Source.BookMarks.Clear()
        Me.SEdit.Source.LineStyles.Clear()
        LogWindow.Close()

        ' Raised before the thread starts, so the loop below does not exit at once.
        ThreadWorking = True

        ' The old errors are cleared before the worker starts, which may set fresh ones.
        If Not (Me.CErrors Is Nothing) Then
            Me.CErrors.Clear()

        End If
        Dim TH As New Thread(AddressOf ThreadWorker)
        ' The worker runs in a single-threaded apartment because the macro may create Windows
        ' Forms windows, which need STA.
        TH.SetApartmentState(ApartmentState.STA)
        TH.Start()

        Me.Loglist.Items.Clear()
        Me.LogListMeta.Clear()
        ' Polls every 100 ms and calls DoEvents, so the form keeps handling messages while the
        ' macro runs.
        While ThreadWorking
            Thread.Sleep(100)
            Application.DoEvents()
            If ThreadWorking = False Then
                TH.Abort()
            End If
        End While

        SeditEnabled = True
        ' Runs only after the worker finishes, so CErrors holds this run's result.
        ListErrors()


        SEdit.Focus()

    End Sub
    Sub ListErrors()
        Me.SEdit.Source.BookMarks.ClearAllBookMarks()
        Me.SEdit.Source.BookMarks.Clear()

        ' BeginUpdate and EndUpdate group the line-style changes made by AddLog into one update.
        SEdit.Source.BeginUpdate()
        If (Not CErrors Is Nothing) AndAlso (CErrors.Count > 0) Then
            Dim LineNumber As Integer

            For Each E As System.CodeDom.Compiler.CompilerError In CErrors

                LineNumber = E.Line - LineOffset
                AddLog(LineNumber & " - " & E.ErrorText, LineNumber)
            Next
            LogWindow.OpenDocked()

        End If
        SEdit.Source.EndUpdate()
        SEdit.Invalidate()

    End Sub
    Sub AddLog(ByVal txt As String, Optional ByVal LineNumber As Integer = 0)
        Loglist.Items.Add(txt)
        Me.LogListMeta.Add(LineNumber)
        If LineNumber <> 0 Then

            ' Editor rows are zero-based and LineNumber is one-based, hence the - 1; a LineNumber
            ' of 0 only adds the log text.
            Me.SEdit.Source.LineStyles.SetLineStyle(LineNumber - 1, 0)


        End If

    End Sub
    Sub LoadHelp(ByVal hlptopic As String)
        Dim LNGFOlder As String = "de"

        ' The help folder is fixed to "de" and relative to the working directory. A missing file
        ' leaves the help browser unchanged.
        Dim fname = LNGFOlder & "\help\" & hlptopic & ".htm"
        If System.IO.File.Exists(fname) Then

            Dim TXt = System.IO.File.ReadAllText(fname)
            W1help.DocumentText = TXt
        End If

    End Sub
    Private Sub frmEditor_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter

    End Sub

    Private Sub frmEditor_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Public Shared Function GetRandomCode() As String
        Dim rm As String = ""

        Randomize()
        Dim Generator As System.Random = New System.Random()
        ' Six rounds each add one letter and one digit, for twelve characters. The upper bounds
        ' are exclusive, so letters run a to y and digits 0 to 8.
        For j As Integer = 0 To 5

            rm = rm & Chr(Generator.Next(97, 122))
            rm &= Generator.Next(0, 9)

        Next

        Return rm

    End Function

    Private Sub frmEditor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Defines the "breakpoint" line style, white on red, drawn beyond the end of the line.
        SEdit.LineStyles.AddLineStyle("breakpoint", Color.White, Color.Red, Color.Empty, 12, LineStyleOptions.BeyondEol)

        LogWindow.Close()
        DockableWindow1.Close()

        myCode = GetRandomCode()

        ' The editor uses the method-body parser as its lexer, because the editor text is compiled
        ' as the body of a method.
        methodParser = New VbMethodBodyParser(sPartialNamespaceName, sPartialClassName, sPartialMethodName, "")
        classParser = New VbClassBodyParser(sPartialNamespaceName, sPartialClassName)
        partialParser.Strings = New StringList()
        SEdit.Lexer = methodParser
        classParser.CompletionRepository.UnregisterSyntaxTree(partialParser.SyntaxTree)

        ' Registers the mcx5 namespace and assembly with the method parser, which the generated
        ' code also references.
        methodParser.RegisterNamespace("mcx5.*")
        methodParser.RegisterAssembly("mcx5.dll")

        LoadHelp("showmessage")

    End Sub


    Private Sub SEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SEdit.Click
        If isHoldingControl Then
        End If

    End Sub

    Private Sub SEdit_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SEdit.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub SEdit_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SEdit.DragOver
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub SEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SEdit.KeyDown
        ' Tracks whether Ctrl is held; KeyUp clears the flag only once a key is released without
        ' Ctrl.
        If e.Control Then
            isHoldingControl = True
        End If
    End Sub

    Private Sub SEdit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SEdit.KeyUp
        If Not e.Control Then
            isHoldingControl = False
        End If
    End Sub


    Private Sub BWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BWorker.RunWorkerCompleted
        SeditEnabled = True
        SEdit.Focus()

    End Sub

    Private Sub Loglist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Loglist.DoubleClick
        If Loglist.SelectedIndex < 0 Then
            Return
        End If

        Me.SEdit.Selection.SetSelection(QWhale.Editor.SelectionType.Stream, New Rectangle(0, Me.LogListMeta(Loglist.SelectedIndex + 1) - 1, 0, 1))

    End Sub


    Private Sub Loglist_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Loglist.KeyUp
        If e.Control And e.KeyCode = Keys.C Then
            Try
                ' With nothing selected, SelectedItem is Nothing; the exception that follows is
                ' swallowed and the clipboard is left as it was.
                My.Computer.Clipboard.SetText(Loglist.SelectedItem.ToString())

            Catch ex As Exception

            End Try


        End If

    End Sub

    Private Sub Loglist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Loglist.SelectedIndexChanged

    End Sub

    Private Sub SEdit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SEdit.TextChanged

        If IgnoreChange = False Then
            RaiseEvent SourceChanged(Me.myFileName)
            ' Changed only goes from False to True here and is never reset in this form.
            If Changed = False Then
                Changed = True

            End If
        End If

    End Sub

    Private Sub SEdit_WordSpell(ByVal sender As Object, ByVal e As QWhale.Editor.TextSource.WordSpellEventArgs) Handles SEdit.WordSpell

        ' Because of Or, the dialog is raised unless the trimmed line holds both a space and "(".
        ' Example: "MsgBox(x)" raises it, but "Dim a = f(1)" does not.
        If (SEdit.Lines(SEdit.Position.Y).Trim.IndexOf(" ") = -1) Or (SEdit.Lines(SEdit.Position.Y).Trim.IndexOf("(") = -1) Then

            RaiseEvent KeyWordDialog(SEdit.Lines(SEdit.Position.Y).Trim)
        End If
    End Sub

    Sub CreateNewFile()
        ' Creates the required "Main" item and makes it current, which GotoSub, PreSave and
        ' DeleteSub depend on.
        Dim Item As New CodeVault
        Item.Name = "Main"
        Item.Code = ""
        Item.Type = "sub"

        myCodes.Add(Item)
        myCurrentCode = Item


    End Sub

    End Class
