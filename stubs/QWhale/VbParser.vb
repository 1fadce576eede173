' Stand-in for the QWhale editor library's Visual Basic parser (a commercial library no registry
' serves). It reads the text statement by statement (one statement a line; blank and comment lines
' are passed over). Modules, classes and their subs become nodes; a block statement (If...End If,
' For...Next, While, Do...Loop, Select, With, Try, Using) goes through ParseBlockStatement, so
' nested blocks become nested nodes.
Imports System.Drawing
Imports QWhale.Common
Imports QWhale.Syntax.CodeCompletion

Namespace QWhale.Syntax.Parsers
    Public Class VbParser
        Protected Const tkEnd As Integer = 20, tkIf As Integer = 30, tkFor As Integer = 31, tkNext As Integer = 32,
            tkWhile As Integer = 33, tkDo As Integer = 34, tkLoop As Integer = 35, tkSelect As Integer = 36,
            tkWith As Integer = 37, tkTry As Integer = 38, tkUsing As Integer = 39, tkSub As Integer = 56,
            tkFunction As Integer = 57, tkClass As Integer = 58, tkModule As Integer = 59, tkNamespace As Integer = 60,
            tkStructure As Integer = 61, tkThen As Integer = 62

        Private Shared ReadOnly Keywords As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase) From {
            {"End", tkEnd}, {"If", tkIf}, {"For", tkFor}, {"Next", tkNext}, {"While", tkWhile}, {"Do", tkDo},
            {"Loop", tkLoop}, {"Select", tkSelect}, {"With", tkWith}, {"Try", tkTry}, {"Using", tkUsing},
            {"Sub", tkSub}, {"Function", tkFunction}, {"Class", tkClass}, {"Module", tkModule},
            {"Namespace", tkNamespace}, {"Structure", tkStructure}, {"Then", tkThen}}

        Private Shared ReadOnly ParameterModifiers As String() = {"byval", "byref", "optional", "paramarray"}
        Private Shared ReadOnly Modifiers As String() = {"public", "private", "protected", "friend", "shared", "partial",
            "overrides", "overridable", "mustoverride", "notinheritable", "mustinherit", "static", "shadows", "overloads", "async"}

        Private Shared ReadOnly Repository As New CodeCompletionRepository

        Public Property Strings As StringList = New StringList
        Public Property Options As SyntaxOptions = SyntaxOptions.Outline Or SyntaxOptions.SmartIndent Or SyntaxOptions.CodeCompletion
        Public Property DefaultState As Integer
        Public Property SmartFormatChars As Char()
        Public Property XmlScheme As String
        Public ReadOnly Property SyntaxTree As New SyntaxTree

        ''' <summary>The line of the current statement; Strings.Count at the end of the text.</summary>
        Private Line As Integer
        Protected TokenPosition As Point
        Protected TokenString As String = ""
        ''' <summary>The end of the statement read last.</summary>
        Protected prevPosition As Point

        Public ReadOnly Property CompletionRepository As CodeCompletionRepository
            Get
                Return Repository
            End Get
        End Property

        Public Sub RegisterNamespace(ByVal name As String)
            If Not Repository.Namespaces.Contains(name) Then Repository.Namespaces.Add(name)
        End Sub

        Public Sub RegisterAssembly(ByVal name As String)
            If Not Repository.Assemblies.Contains(name) Then Repository.Assemblies.Add(name)
        End Sub

        ''' <summary>Builds the syntax tree of Strings anew.</summary>
        Public Sub ReparseText()
            SyntaxTree.Clear()
            prevPosition = Point.Empty
            Line = -1
            NextStatement()
            ParseUnit()
            Repository.RegisterSyntaxTree(SyntaxTree)
        End Sub

        ''' <summary>The deepest node whose range holds position.</summary>
        Public Function GetNodeAt(ByVal position As Point) As ISyntaxNode
            Return NodeAt(SyntaxTree.Root, position)
        End Function

        Private Function NodeAt(ByVal node As ISyntaxNode, ByVal position As Point) As ISyntaxNode
            If Not node.Range.Contains(position) Then Return Nothing
            For Each child As ISyntaxNode In node.Nodes
                Dim found As ISyntaxNode = NodeAt(child, position)
                If found IsNot Nothing Then Return found
            Next
            Return node
        End Function

        Protected Sub AddNode(ByVal node As ISyntaxNode)
            node.Parent = SyntaxTree.Current
            SyntaxTree.Current.Nodes.Add(node)
        End Sub

        Protected Sub AddAttribute(ByVal attr As ISyntaxAttribute)
            SyntaxTree.Current.AddAttribute(attr)
        End Sub

        ''' <summary>Closes the nodes still open.</summary>
        Protected Function ClearStack() As Boolean
            Do While SyntaxTree.Pop() IsNot Nothing
            Loop
            Return True
        End Function

        ''' <summary>Makes every node's range hold its children's ranges.</summary>
        Protected Function FixupRegions(ByVal node As ISyntaxNode) As Boolean
            For Each child As ISyntaxNode In node.Nodes
                FixupRegions(child)
                If Range.Compare(child.Range.EndPoint, node.Range.EndPoint) > 0 Then node.Range.EndPoint = child.Range.EndPoint
            Next
            Return True
        End Function

        ' ---- Statements

        Private Function Words() As String()
            Dim s As String = Strings(Line)
            Dim q As Integer = s.IndexOf("'"c)
            If q >= 0 Then s = s.Substring(0, q)
            Return s.Split({" "c, vbTab(0), "("c}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        Private Function WordId(ByVal w() As String, ByVal i As Integer) As Integer
            If i >= w.Length OrElse Not Keywords.ContainsKey(w(i)) Then Return -1
            Return Keywords(w(i))
        End Function

        ''' <summary>The words of the current statement with the leading modifiers left out.</summary>
        Private Function StatementWords() As String()
            Return WithoutLeading(Words(), Modifiers)
        End Function

        Private Shared Function WithoutLeading(ByVal words As String(), ByVal skip As String()) As String()
            Return words.SkipWhile(Function(w) skip.Contains(w.ToLower)).ToArray
        End Function

        Protected ReadOnly Property AtEnd As Boolean
            Get
                Return Line >= Strings.Count
            End Get
        End Property

        ''' <summary>Ends the current statement and moves to the next one.</summary>
        Protected Sub NextStatement()
            If Line >= 0 AndAlso Line < Strings.Count Then prevPosition = New Point(Strings(Line).Length, Line)
            Line += 1
            Do While Line < Strings.Count AndAlso (Strings(Line).Trim = "" OrElse Strings(Line).Trim.StartsWith("'"))
                Line += 1
            Loop
            If AtEnd Then
                TokenPosition = New Point(0, Strings.Count)
                TokenString = ""
            Else
                Dim s As String = Strings(Line)
                TokenPosition = New Point(s.Length - s.TrimStart.Length, Line)
                TokenString = Words()(0)
            End If
        End Sub

        ''' <summary>The closing words of the block the current statement opens, or Nothing.</summary>
        Private Function BlockEnd(ByVal w() As String) As Integer()
            Select Case WordId(w, 0)
                Case tkIf
                    If WordId(w, w.Length - 1) = tkThen Then Return {tkEnd, tkIf}
                Case tkFor
                    Return {tkNext}
                Case tkDo
                    Return {tkLoop}
                Case tkWhile, tkSelect, tkWith, tkTry, tkUsing
                    Return {tkEnd, WordId(w, 0)}
            End Select
            Return Nothing
        End Function

        Private Function Closes(ByVal w() As String, ByVal tokens() As Integer) As Boolean
            If tokens Is Nothing OrElse w.Length = 0 Then Return False
            For i As Integer = 0 To tokens.Length - 1
                If WordId(w, i) <> tokens(i) Then Return False
            Next
            Return True
        End Function

        ''' <summary>Reads statements up to the one made of tokens (read too), or to the end of the text when endIsClose.</summary>
        Private Function ParseStatements(ByVal tokens() As Integer, ByVal endIsClose As Boolean) As Boolean
            Do Until AtEnd
                Dim w() As String = StatementWords()
                If Closes(w, tokens) Then
                    NextStatement()
                    Return True
                End If
                Dim closing() As Integer = BlockEnd(w)
                Dim opener As Integer = WordId(w, 0)
                NextStatement()
                If closing IsNot Nothing AndAlso Not ParseBlockStatement(closing, opener) Then Return False
            Loop
            Return endIsClose
        End Function

        ''' <summary>Reads the statements of a block up to its closing statement (tokens, e.g. End If).</summary>
        Protected Overridable Function ParseBlock(ByVal tokens() As Integer) As Boolean
            Return ParseStatements(tokens, False)
        End Function

        ''' <summary>A block statement whose opening line was read: a node holding the block's statements.</summary>
        Protected Overridable Function ParseBlockStatement(ByVal tokens() As Integer, ByVal endToken As Integer) As Boolean
            Dim node As ISyntaxNode = New SyntaxNode(prevPosition, String.Empty, endToken)
            AddNode(node)
            SyntaxTree.Push(node)
            Try
                Return ParseBlock(tokens)
            Finally
                SyntaxTree.Pop()
                node.Range.EndPoint = prevPosition
            End Try
        End Function

        ''' <summary>The statements of a method body, up to End endToken or the end of the text.</summary>
        Protected Overridable Function ParseMethodBody(ByVal node As ISyntaxNode, ByVal endToken As Integer) As Boolean
            Return ParseStatements({tkEnd, endToken}, True)
        End Function

        ''' <summary>The parameter list of the current Sub or Function statement, one node a parameter.</summary>
        Protected Overridable Function ParseParameterListDeclaration() As Boolean
            Dim s As String = Strings(Line)
            Dim list As ISyntaxNode = New SyntaxNode(TokenPosition, String.Empty, 28)
            AddNode(list)
            Dim a As Integer = s.IndexOf("("c), b As Integer = s.LastIndexOf(")"c)
            If a >= 0 AndAlso b > a Then
                For Each p As String In s.Substring(a + 1, b - a - 1).Split(","c)
                    Dim w() As String = WithoutLeading(p.Split({" "c}, StringSplitOptions.RemoveEmptyEntries), ParameterModifiers)
                    If w.Length > 0 Then
                        Dim param As ISyntaxNode = New SyntaxNode(TokenPosition, p.Trim, 27)
                        param.Name = w(0)
                        param.Parent = list
                        list.Nodes.Add(param)
                    End If
                Next
            End If
            list.Range.EndPoint = New Point(s.Length, Line)
            Return True
        End Function

        ''' <summary>Declarations up to End tokens or the end of the text: types nest, subs and functions hold their bodies.</summary>
        Private Function ParseMembers(ByVal tokens() As Integer) As Boolean
            Do Until AtEnd
                Dim w() As String = StatementWords()
                If Closes(w, tokens) Then
                    NextStatement()
                    Return True
                End If
                Dim id As Integer = WordId(w, 0)
                If (id = tkSub Or id = tkFunction Or id = tkClass Or id = tkModule Or id = tkNamespace Or id = tkStructure) AndAlso w.Length > 1 Then
                    Dim node As ISyntaxNode = New SyntaxNode(TokenPosition, Strings(Line).Trim, id, SyntaxNodeOptions.Declaration)
                    node.Name = w(1)
                    AddNode(node)
                    SyntaxTree.Push(node)
                    If id = tkSub Or id = tkFunction Then ParseParameterListDeclaration()
                    NextStatement()
                    If id = tkSub Or id = tkFunction Then ParseMethodBody(node, id) Else ParseMembers({tkEnd, id})
                    SyntaxTree.Pop()
                    node.Range.EndPoint = prevPosition
                Else
                    NextStatement()
                End If
            Loop
            Return tokens Is Nothing
        End Function

        ''' <summary>The members of a class, up to End Class or the end of the text.</summary>
        Protected Overridable Function ParseClassBody() As Boolean
            Return ParseMembers({tkEnd, tkClass})
        End Function

        Protected Overridable Function ParseUnit() As Boolean
            SyntaxTree.Root.NodeType = 1
            Dim res As Boolean = ParseMembers(Nothing)
            SyntaxTree.Root.Range.EndPoint = prevPosition
            Return ClearStack() And res
        End Function

        ''' <summary>The indentation, in characters, of nodes(index): four a level below the root.</summary>
        Protected Overridable Function GetSmartIndent(ByVal nodes As ISyntaxNodes, ByVal index As Integer, ByVal autoIndent As Boolean) As Integer
            If Not autoIndent OrElse index < 0 OrElse index >= nodes.Count Then Return 0
            Dim level As Integer = -1
            Dim n As ISyntaxNode = nodes(index)
            Do While n IsNot Nothing
                level += 1
                n = n.Parent
            Loop
            Return (level - 1) * 4
        End Function

        ''' <summary>Reparses the text and gives the node at position.</summary>
        Public Overridable Function ReparseBlock(ByRef position As Point, ByVal text As String, ByRef node As ISyntaxNode, ByVal completionType As CodeCompletionType) As Boolean
            ReparseText()
            node = GetNodeAt(position)
            Return node IsNot Nothing
        End Function
    End Class
End Namespace
