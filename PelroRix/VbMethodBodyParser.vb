' Parses a fragment of Visual Basic text as the body of one method by synthesizing hidden
' namespace, class, method and parameter-list nodes from the constructor strings. ParseUnit calls
' ParseEmptyClass, which nests ParseEmptyMethod. That method builds parameter nodes from a
' semicolon-separated string and then parses the real text through the inherited ParseMethodBody.
' Block statements get an extra wrapper node whose scope attributes are passed outward, and
' ReparseBlock reparses the whole text.
Imports System.Drawing
Imports QWhale.Syntax
Imports QWhale.Syntax.CodeCompletion
Imports QWhale.Common
Imports QWhale.Syntax.Parsers
Imports System

Public Class VbMethodBodyParser
	Inherits VbParser

	Private namespaceName As String = String.Empty
	Private className As String = String.Empty
	Private methodName As String = String.Empty
	Private methodParameters As String = String.Empty

	Public Sub New(namespaceName As String, className As String, methodName As String, methodParameters As String)
		Me.namespaceName = namespaceName
		Me.className = className
		Me.methodName = methodName
		Me.methodParameters = methodParameters

		' Toggles the code-completion tabs flag rather than clearing it.
		Me.Options = Me.Options Xor SyntaxOptions.CodeCompletionTabs
	End Sub


	Protected Overrides Function GetSmartIndent(nodes As ISyntaxNodes, index As Integer, autoIndent As Boolean) As Integer
		Dim id As Integer

		id = MyBase.GetSmartIndent(nodes, index, autoIndent)
		' Negative indents from the base are clamped to 0.
		id = Math.Max(0, id)
		Return id
	End Function

	Protected Overrides Function ParseBlockStatement(tokens As Integer(), endToken As Integer) As Boolean
		Dim res As Boolean = True
		Dim attr As ISyntaxAttribute

		' Each block gets its own node starting at prevPosition, and the Finally pop keeps the
		' tree stack balanced even if ParseBlock throws.
		Dim codeNode As ISyntaxNode = New SyntaxNode(prevPosition, String.Empty, 107)
		Me.AddNode(codeNode)
		Me.SyntaxTree.Push(codeNode)

		Try
			If Not ParseBlock(tokens) Then
				res = False
			End If
		Finally
			Me.SyntaxTree.Pop()
		End Try

		codeNode.Range.EndPoint = prevPosition

		' These lookups run after the pop, so each definition-scope attribute found on the wrapper
		' is handed to AddAttribute in the enclosing context; a missing attribute is simply
		' skipped.
		attr = codeNode.FindAttribute(SyntaxConsts.DefinitionScope)
		If attr IsNot Nothing Then
			Me.AddAttribute(attr)
		End If

		attr = codeNode.FindAttribute(SyntaxConsts.DefinitionScopeEnd)
		If attr IsNot Nothing Then
			Me.AddAttribute(attr)
		End If

		attr = codeNode.FindAttribute(SyntaxConsts.DefinitionScopeEndExpected)
		If attr IsNot Nothing Then
			Me.AddAttribute(attr)
		End If

		Return res
	End Function


	Protected Function ParseEmptyClass() As Boolean
		Dim res As Boolean = True

		' The synthesized wrappers start at (-1,-1) instead of a text position, while the partial
		' attribute still uses TokenPosition.
		Dim tmpPosition As Point = New Point(-1, -1)

		Dim namespaceNode As ISyntaxNode = New SyntaxNode(tmpPosition, Me.TokenString, 7, SyntaxNodeOptions.Declaration)
		namespaceNode.Name = namespaceName
		namespaceNode.Options = namespaceNode.Options Or SyntaxNodeOptions.Hidden

		Dim classNode As ISyntaxNode = New SyntaxNode(tmpPosition, Me.TokenString, 8, SyntaxNodeOptions.Declaration)
		classNode.Name = className
		classNode.Options = classNode.Options Or SyntaxNodeOptions.Hidden
		classNode.AddAttribute(New SyntaxAttribute(Me.TokenPosition, NetNodeType.Modifier.ToString(), "partial"))


		Me.AddNode(namespaceNode)
		Me.SyntaxTree.Push(namespaceNode)

		Try

			Me.AddNode(classNode)
			Me.SyntaxTree.Push(classNode)

			Try
				If Not ParseEmptyMethod() Then
					res = False
				End If
			Finally
				Me.SyntaxTree.Pop()
			End Try

			classNode.Range.EndPoint = New Point(Integer.MaxValue, Integer.MaxValue)
		Finally
			Me.SyntaxTree.Pop()
		End Try

		namespaceNode.Range.EndPoint = New Point(Integer.MaxValue, Integer.MaxValue)
		Return res
	End Function

	Private Function ParseParamDeclaration(parameter As String) As Boolean
		Dim res As Boolean = True
		Dim paramDecl As String = parameter.Trim()
		' The first space separates type from name, so " Integer count " trims to "Integer count"
		' and gives type "Integer" and name "count". Input with no space, including an empty
		' string, adds no node and returns False.
		Dim paramDeclEnd As Integer = paramDecl.IndexOf(" ")
		Dim paramType, paramName As String

		Dim tmpPosition As Point = New Point(-1, -1)
		Dim parameterNode As ISyntaxNode = New SyntaxNode(tmpPosition, String.Empty, 27, SyntaxNodeOptions.Hidden)

		If paramDeclEnd >= 0 Then
			paramType = paramDecl.Substring(0, paramDeclEnd).Trim()
			paramName = paramDecl.Substring(paramDeclEnd).Trim()
			parameterNode.Name = paramName
			parameterNode.AddAttribute(New SyntaxAttribute(New Point(-1, -1), NetNodeType.ParameterType.ToString(), paramType))

			Me.AddNode(parameterNode)
		Else
			res = False
		End If
		parameterNode.Range.EndPoint = New Point(-1, -1)

		Return res
	End Function

	Protected Overrides Function ParseParameterListDeclaration() As Boolean
		Dim res As Boolean = True
		Dim paramList As ISyntaxNode
		Dim tmpPosition As Point = New Point(-1, -1)
		Dim parameters As String()

		paramList = New SyntaxNode(tmpPosition, String.Empty, 28)
		Me.AddNode(paramList)
		Me.SyntaxTree.Push(paramList)

		Try
			' Pieces are separated by semicolons, so "Integer a;String b" yields two parameter
			' nodes. Per-parameter results are ignored, so this always returns True, and an empty
			' methodParameters produces a single empty piece that adds nothing.
			parameters = methodParameters.Split(";"c)

			For i As Integer = 0 To parameters.Length - 1
				ParseParamDeclaration(parameters(i))
			Next
		Finally
			Me.SyntaxTree.Pop()
		End Try

		paramList.Range.EndPoint = New Point(-1, -1)

		Return res
	End Function

	Protected Function ParseEmptyMethod() As Boolean
		Dim res As Boolean = True

		Dim methodNode As ISyntaxNode = New SyntaxNode(Me.TokenPosition, String.Empty, 18, SyntaxNodeOptions.Declaration)
		methodNode.Name = methodName
		methodNode.Options = methodNode.Options Or SyntaxNodeOptions.Hidden Or SyntaxNodeOptions.Definition Or SyntaxNodeOptions.Outlining

		Me.AddNode(methodNode)
		Me.SyntaxTree.Push(methodNode)

		Try
			If Not ParseParameterListDeclaration() Then
				res = False
			End If

			If Not ParseMethodBody(methodNode, 56) Then
				res = False
			End If
		Finally
			Me.SyntaxTree.Pop()
		End Try

		' Unlike the MaxValue ends of the wrappers, the method ends one past the current token's Y
		' coordinate.
		methodNode.Range.EndPoint = New Point(Me.TokenPosition.X, Me.TokenPosition.Y + 1)
		Return res
	End Function

	Public Overrides Function ReparseBlock(ByRef position As Point, text As String, ByRef node As ISyntaxNode, completionType As CodeCompletionType) As Boolean
		' The text and completionType arguments are unused, and position is only read. The whole
		' text is reparsed, and the result is False when no node lies at position.
		Me.ReparseText()
		node = Me.GetNodeAt(position)
		Return Not node Is Nothing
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

		' As in ParseUnit of the class-body parser, later steps still run after a failure, and any
		' failure makes the result False.
		If Not Me.FixupRegions(Me.SyntaxTree.Current) Then
			res = False
		End If

		Return res
	End Function

End Class
