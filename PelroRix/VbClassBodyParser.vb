' Parses a fragment of Visual Basic text as the body of a class by wrapping it in hidden,
' synthesized namespaceNode and classNode entries named from the constructor arguments. ParseUnit
' prepares the root and calls ParseEmptyClass. That method pushes the two wrapper nodes and hands
' off to the inherited ParseClassBody, and ParseUnit then runs the pending-node and region fixups.
Imports System.Drawing
Imports QWhale.Syntax
Imports QWhale.Syntax.CodeCompletion
Imports QWhale.Common
Imports QWhale.Syntax.Parsers
Imports System

Public Class VbClassBodyParser
	Inherits VbParser
	Private namespaceName As String = String.Empty
	Private className As String = String.Empty

	Public Sub New(namespaceName As String, className As String)
		Me.namespaceName = namespaceName
		Me.className = className

		' Xor toggles the code-completion tabs flag rather than clearing it, so a flag that starts
		' off gets set; the parameterless constructor leaves Options as inherited.
		Me.Options = Me.Options Xor SyntaxOptions.CodeCompletionTabs
	End Sub

	Public Sub New()
		namespaceName = String.Empty
		className = String.Empty
	End Sub

	Protected Function ParseEmptyClass() As Boolean
		Dim res As Boolean = True

		Dim namespaceNode As ISyntaxNode = New SyntaxNode(Me.TokenPosition, Me.TokenString, 7, SyntaxNodeOptions.Declaration)
		namespaceNode.Name = namespaceName
		namespaceNode.Options = namespaceNode.Options Or SyntaxNodeOptions.Hidden

		Dim classNode As ISyntaxNode = New SyntaxNode(Me.TokenPosition, Me.TokenString, 8, SyntaxNodeOptions.Declaration)
		classNode.Name = className
		classNode.Options = classNode.Options Or SyntaxNodeOptions.Hidden
		classNode.AddAttribute(New SyntaxAttribute(Me.TokenPosition, NetNodeType.Modifier.ToString(), "partial"))

		Me.AddNode(namespaceNode)
		Me.SyntaxTree.Push(namespaceNode)

		' Each Pop sits in a Finally block, so the tree stack stays balanced even if parsing
		' throws.
		Try

			Me.AddNode(classNode)
			Me.SyntaxTree.Push(classNode)

			Try
				If Not ParseClassBody() Then
					res = False
				End If
			Finally
				Me.SyntaxTree.Pop()
			End Try

			' MaxValue end points make the wrapper ranges extend past any real position in the
			' text.
			classNode.Range.EndPoint = New Point(Integer.MaxValue, Integer.MaxValue)
		Finally
			Me.SyntaxTree.Pop()
		End Try

		namespaceNode.Range.EndPoint = New Point(Integer.MaxValue, Integer.MaxValue)
		Return res
	End Function

	Protected Overrides Function ParseUnit() As Boolean
		Dim root As ISyntaxNode
		Dim res As Boolean = True

		root = Me.SyntaxTree.Root
		root.NodeType = 1
		root.Position = Point.Empty

		res = Me.ParseEmptyClass()

		Me.SyntaxTree.Root.Range.EndPoint = prevPosition

		'Process pending nodes
		If Not Me.ClearStack() Then
			res = False
		End If

		' Each later step runs even when an earlier one failed, and any failure makes the result
		' False.
		If Not Me.FixupRegions(Me.SyntaxTree.Current) Then
			res = False
		End If

		Return res
	End Function

	Protected Overrides Function GetSmartIndent(nodes As ISyntaxNodes, index As Integer, autoIndent As Boolean) As Integer
		Dim id As Integer

		id = MyBase.GetSmartIndent(nodes, index, autoIndent)
		' A negative indent from the base, for example -4, is clamped to 0.
		id = Math.Max(0, id)
		Return id
	End Function

End Class
