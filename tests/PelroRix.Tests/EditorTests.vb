Imports System.Reflection
Imports QWhale.Syntax

Public Class EditorTests
    <Fact>
    Public Sub MethodBodyParserNestsBlocksInsideTheScriptMethod()
        ' The body lines are parsed as if inside TestMethod of a partial TestClass in
        ' TestNamespace, so the tree runs namespace, class, method, then the blocks.
        Dim p As New PelroRix.VbMethodBodyParser("TestNamespace", "TestClass", "TestMethod", "")
        p.Strings.AddRange({"For i = 1 To 3", "  If i = 2 Then", "    x = i", "  End If", "Next", "y = 1"})
        p.ReparseText()
        Dim ns As ISyntaxNode = p.SyntaxTree.Root.Nodes(0)
        Dim cls As ISyntaxNode = ns.Nodes(0)
        Dim method As ISyntaxNode = cls.Nodes(0)
        Assert.Equal({"TestNamespace", "TestClass", "TestMethod"}, {ns.Name, cls.Name, method.Name})
        Assert.Equal("partial", cls.Attributes(0).Value)
        Assert.Equal(28, method.Nodes(0).NodeType)
        ' The method's second child is the For block and the If block nests inside it; y = 1 after
        ' Next adds no third child.
        Dim forBlock As ISyntaxNode = method.Nodes(1)
        Dim ifBlock As ISyntaxNode = forBlock.Nodes(0)
        Assert.Equal(2, method.Nodes.Count)
        ' GetNodeAt takes column and line: (4, 2) lies in x = i and gives the innermost If block,
        ' (0, 4) is Next and gives the For block, and (0, 5) is y = 1, which falls back to the
        ' method.
        Assert.Same(ifBlock, p.GetNodeAt(New Point(4, 2)))
        Assert.Same(forBlock, p.GetNodeAt(New Point(0, 4)))
        Assert.Same(method, p.GetNodeAt(New Point(0, 5)))
    End Sub

    <Fact>
    Public Sub UnclosedBlockRunsToTheEndOfTheText()
        Dim p As New PelroRix.VbClassBodyParser("N", "C")
        p.Strings.AddRange({"Sub A()", "If x Then", "End Sub"})
        p.ReparseText()
        Dim method As ISyntaxNode = p.SyntaxTree.Root.Nodes(0).Nodes(0).Nodes(0)
        Assert.Equal("A", method.Name)
        Assert.Equal(2, method.Nodes.Count)
        Assert.Same(method.Nodes(1), p.GetNodeAt(New Point(0, 2)))
    End Sub

    <Fact>
    Public Sub RaiseInvokesAHandlerOnAnObjectThatIsNoControl()
        Dim got As New List(Of Object)
        ' The handler's target is a List, not a Control, so Raise must call it directly with the
        ' argument array.
        PelroRix.frmEditor.Raise(New Action(Of Object)(AddressOf got.Add), {"x"})
        Assert.Equal({"x"}, got)
    End Sub

    <Fact>
    Public Sub AddMyCodeOpensALineBelowAndEditLineCodeReplacesTheCaretLine()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            F.SEdit.Text = "a" & vbLf & "b"
            F.SEdit.Position = New Point(1, 0)
            m.AddMyCode("ClickL(1,2)")
            Assert.Equal({"a", "ClickL(1,2)", "", "b"}, F.SEdit.Text.Split(CChar(vbLf)))
            F.SEdit.Position = New Point(0, 3)
            ' With the caret on b, EditLineCode replaces that line with the given lines split at
            ' vbCr, the leading spaces before Key dropped, and an empty line after them.
            m.EditLineCode("Wait(1)" & vbCr & "  Key(""A"")")
            Assert.Equal({"a", "ClickL(1,2)", "", "Wait(1)", "Key(""A"")", ""}, F.SEdit.Text.Split(CChar(vbLf)))
        Finally
            Quit(m)
        End Try
    End Sub

    <Fact>
    Public Sub EnterAfterALoneFunctionNameOpensItsDialogAndReplacesTheLine()
        Dim m = StartMain()
        Try
            Dim F = ActiveEditor(m)
            ' Below a line that word wrap splits, lines and columns are still the text's own.
            F.SEdit.Text = String.Join(" ", Enumerable.Repeat("abcdefghij", 40)) & vbLf & "Wait"
            ' The first line is 40 runs of 10 letters joined by 39 spaces, 439 characters;
            ' Position (4, 1) is the end of Wait in the text's own columns.
            F.SEdit.Position = New Point(4, 1)
            FillDialog(New Dictionary(Of String, String) From {{"value", "2"}})
            ' OnKeyDown is protected, so Enter is raised through reflection; the queued FillDialog
            ' sets value to 2 in the dialog that opens, and the Pause lets events run before the
            ' line is read.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.SEdit, {New KeyEventArgs(Keys.Enter)})
            Pause(1000)
            Assert.Equal("Wait(""2 Seconds"")", F.SEdit.Lines(1))
        Finally
            Quit(m)
        End Try
    End Sub
End Class
