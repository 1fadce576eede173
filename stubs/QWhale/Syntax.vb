' Stand-in for the QWhale editor library's parser framework (a commercial library no registry
' serves): the members PelroRix calls. VbParser reads Visual Basic statements line by line; block
' statements become nested nodes of the syntax tree.
Imports System.Drawing
Imports QWhale.Common
Imports QWhale.Syntax.CodeCompletion

Namespace QWhale.Common
    Public Enum EditBorderStyle
        None
        [Single]
        Fixed3D
    End Enum

    Public Class StringList
        Inherits List(Of String)
    End Class
End Namespace

Namespace QWhale.Syntax.CodeCompletion
    Public Enum CodeCompletionType
        None
        CompleteWord
        ListMembers
        ParameterInfo
        QuickInfo
    End Enum

    ''' <summary>The syntax trees, namespaces and assemblies that code completion looks in.</summary>
    Public Class CodeCompletionRepository
        Public ReadOnly SyntaxTrees As New List(Of SyntaxTree)
        Public ReadOnly Namespaces As New List(Of String)
        Public ReadOnly Assemblies As New List(Of String)

        Public Sub RegisterSyntaxTree(ByVal tree As SyntaxTree)
            If Not SyntaxTrees.Contains(tree) Then SyntaxTrees.Add(tree)
        End Sub

        Public Sub UnregisterSyntaxTree(ByVal tree As SyntaxTree)
            SyntaxTrees.Remove(tree)
        End Sub
    End Class
End Namespace

Namespace QWhale.Syntax
    <Flags()> Public Enum SyntaxOptions
        None = 0
        Outline = 1
        SmartIndent = 2
        CodeCompletion = 4
        QuickInfoTips = 8
        SyntaxErrors = 16
        FormatSpaces = 32
        FormatCase = 64
        SmartFormat = 128
        SmartFormatBlock = 256
        EvaluateConditionals = 512
        CodeCompletionTabs = 1024
        CaseSensitive = 2048
    End Enum

    <Flags()> Public Enum SyntaxNodeOptions
        None = 0
        Outlining = 1
        Declaration = 2
        Scope = 4
        Definition = 8
        Hidden = 16
    End Enum

    Public Enum NetNodeType
        Modifier = 39
        ParameterType = 36
    End Enum

    Public Class SyntaxConsts
        Public Const DefinitionScope As String = "DefinitionScope"
        Public Const DefinitionScopeEnd As String = "DefinitionScopeEnd"
        Public Const DefinitionScopeEndExpected As String = "DefinitionScopeEndExpected"
    End Class

    ''' <summary>The text a node spans, from StartPoint to EndPoint (X column, Y line).</summary>
    Public Class Range
        Public StartPoint As Point
        Public EndPoint As Point

        Public Function Contains(ByVal p As Point) As Boolean
            Return Compare(StartPoint, p) <= 0 AndAlso Compare(p, EndPoint) <= 0
        End Function

        Public Shared Function Compare(ByVal a As Point, ByVal b As Point) As Integer
            If a.Y <> b.Y Then Return a.Y.CompareTo(b.Y)
            Return a.X.CompareTo(b.X)
        End Function
    End Class

    Public Interface ISyntaxAttribute
        Property Name As String
        Property Value As String
        Property Position As Point
    End Interface

    Public Class SyntaxAttribute
        Implements ISyntaxAttribute
        Public Property Name As String Implements ISyntaxAttribute.Name
        Public Property Value As String Implements ISyntaxAttribute.Value
        Public Property Position As Point Implements ISyntaxAttribute.Position

        Public Sub New(ByVal position As Point, ByVal name As String, ByVal value As String)
            Me.Position = position
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Interface ISyntaxNodes
        Inherits IList(Of ISyntaxNode)
    End Interface

    Public Class SyntaxNodes
        Inherits List(Of ISyntaxNode)
        Implements ISyntaxNodes
    End Class

    Public Interface ISyntaxNode
        Property Name As String
        Property Text As String
        Property NodeType As Integer
        Property Options As SyntaxNodeOptions
        Property Position As Point
        Property Parent As ISyntaxNode
        ReadOnly Property Range As Range
        ReadOnly Property Nodes As ISyntaxNodes
        ReadOnly Property Attributes As List(Of ISyntaxAttribute)
        Sub AddAttribute(ByVal attr As ISyntaxAttribute)
        Function FindAttribute(ByVal name As String) As ISyntaxAttribute
    End Interface

    Public Class SyntaxNode
        Implements ISyntaxNode
        Private _range As New Range
        Private _nodes As New SyntaxNodes
        Private _attributes As New List(Of ISyntaxAttribute)

        Public Sub New(ByVal position As Point, ByVal text As String, ByVal nodeType As Integer, Optional ByVal options As SyntaxNodeOptions = SyntaxNodeOptions.None)
            Me.Position = position
            Me.Text = text
            Me.NodeType = nodeType
            Me.Options = options
        End Sub

        Public Property Name As String = "" Implements ISyntaxNode.Name
        Public Property Text As String Implements ISyntaxNode.Text
        Public Property NodeType As Integer Implements ISyntaxNode.NodeType
        Public Property Options As SyntaxNodeOptions Implements ISyntaxNode.Options
        Public Property Parent As ISyntaxNode Implements ISyntaxNode.Parent

        ''' <summary>Where the node starts; the same point as Range.StartPoint.</summary>
        Public Property Position As Point Implements ISyntaxNode.Position
            Get
                Return _range.StartPoint
            End Get
            Set(ByVal value As Point)
                _range.StartPoint = value
            End Set
        End Property

        Public ReadOnly Property Range As Range Implements ISyntaxNode.Range
            Get
                Return _range
            End Get
        End Property

        Public ReadOnly Property Nodes As ISyntaxNodes Implements ISyntaxNode.Nodes
            Get
                Return _nodes
            End Get
        End Property

        Public ReadOnly Property Attributes As List(Of ISyntaxAttribute) Implements ISyntaxNode.Attributes
            Get
                Return _attributes
            End Get
        End Property

        Public Sub AddAttribute(ByVal attr As ISyntaxAttribute) Implements ISyntaxNode.AddAttribute
            _attributes.Add(attr)
        End Sub

        Public Function FindAttribute(ByVal name As String) As ISyntaxAttribute Implements ISyntaxNode.FindAttribute
            Return _attributes.Find(Function(a) a.Name = name)
        End Function
    End Class

    ''' <summary>The parsed tree: Root, and the stack of open nodes whose top is Current.</summary>
    Public Class SyntaxTree
        Private Stack As New Stack(Of ISyntaxNode)
        Public Property Root As ISyntaxNode = New SyntaxNode(Point.Empty, "", 0)

        Public ReadOnly Property Current As ISyntaxNode
            Get
                If Stack.Count = 0 Then Return Root
                Return Stack.Peek
            End Get
        End Property

        Public Sub Push(ByVal node As ISyntaxNode)
            Stack.Push(node)
        End Sub

        Public Function Pop() As ISyntaxNode
            If Stack.Count = 0 Then Return Nothing
            Return Stack.Pop
        End Function

        Public Sub Clear()
            Stack.Clear()
            Root = New SyntaxNode(Point.Empty, "", 0)
        End Sub
    End Class
End Namespace
