' Stand-in for the TD.SandDock docking library (a commercial library no registry serves), built on
' WinForms panels and a TabControl: the members PelroRix's forms and designers use. Dock windows
' sit in DockContainers at the side their Dock says; tabbed documents are the tabs of the
' manager's DocumentContainer.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO

Namespace TD.SandDock
    ''' <summary>
    ''' None of these flags is read anywhere in this stub: windows cannot be dragged to another
    ''' side, floated or tabbed together here, so the flags change nothing. In SandDock they limit
    ''' where the user may dock, float or tab a window.
    ''' </summary>
    Public Class DockingRules
        Public Property AllowDockBottom As Boolean = True
        Public Property AllowDockLeft As Boolean = True
        Public Property AllowDockRight As Boolean = True
        Public Property AllowDockTop As Boolean = True
        Public Property AllowFloat As Boolean = True
        Public Property AllowTab As Boolean = True
    End Class

    Public MustInherit Class LayoutSystemBase
        Public Property WorkingSize As SizeF
    End Class

    Public Class SplitLayoutSystem
        Inherits LayoutSystemBase
        Public ReadOnly Property SplitMode As Orientation
        Public ReadOnly Property LayoutSystems As New List(Of LayoutSystemBase)

        Public Sub New(ByVal workingSize As SizeF, ByVal splitMode As Orientation, ByVal layoutSystems As LayoutSystemBase())
            Me.WorkingSize = workingSize
            Me.SplitMode = splitMode
            Me.LayoutSystems.AddRange(layoutSystems)
        End Sub
    End Class

    Public Class ControlLayoutSystem
        Inherits LayoutSystemBase
        Public ReadOnly Property Controls As New List(Of DockControl)
        Public ReadOnly Property SelectedControl As DockControl

        Public Sub New(ByVal workingSize As SizeF, ByVal controls As DockControl(), ByVal selectedControl As DockControl)
            Me.WorkingSize = workingSize
            Me.Controls.AddRange(controls)
            Me.SelectedControl = selectedControl
        End Sub
    End Class

    Public Enum DockControlCloseAction
        HideOnly
        Dispose
    End Enum

    Public Class DockControlClosingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property DockControl As DockControl

        Public Sub New(ByVal dockControl As DockControl)
            Me.DockControl = dockControl
        End Sub
    End Class

    Public Delegate Sub DockControlClosingEventHandler(ByVal sender As Object, ByVal e As DockControlClosingEventArgs)

    ''' <summary>A dock window or a tabbed document.</summary>
    Public Class DockControl
        Inherits UserControl

        Public Event Closing As DockControlClosingEventHandler
        Public Property Manager As SandDockManager
        Public Property Guid As Guid
        ''' <summary>
        ''' Collapsed, ShowOptions and AllowClose are only stored here. No window ever collapses to
        ''' an edge tab, and no caption buttons exist for the other two to show or hide. In
        ''' SandDock, Collapsed puts a window into auto-hide.
        ''' </summary>
        Public Property Collapsed As Boolean
        Public Property ShowOptions As Boolean = True
        Public Property AllowClose As Boolean = True
        Public Property DockingRules As DockingRules
        Public Property PrimaryControl As Control
        Public Property CloseAction As DockControlCloseAction = DockControlCloseAction.HideOnly
        ''' <summary>Whether it is open: shown in its container or among the tabs.</summary>
        Public Property IsOpen As Boolean = True

        Public Overridable ReadOnly Property IsTabbedDocument As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>Shows and activates it.</summary>
        Public Overridable Sub Open()
            IsOpen = True
            Dim c As DockContainer = TryCast(Parent, DockContainer)
            If c IsNot Nothing Then c.ShowWindow(Me)
        End Sub

        Public Sub OpenDocked()
            Open()
        End Sub

        ''' <summary>Raises Closing; False when a handler cancels, else it goes (disposed with CloseAction Dispose).</summary>
        Public Shadows Function Close() As Boolean
            Dim e As New DockControlClosingEventArgs(Me)
            RaiseEvent Closing(Me, e)
            If Manager IsNot Nothing Then Manager.OnDockControlClosing(e)
            If e.Cancel Then Return False
            IsOpen = False
            Remove()
            If CloseAction = DockControlCloseAction.Dispose Then Dispose()
            Return True
        End Function

        Protected Overridable Sub Remove()
            Dim c As DockContainer = TryCast(Parent, DockContainer)
            If c IsNot Nothing Then c.ShowWindow(Nothing)
        End Sub
    End Class

    Public Class DockableWindow
        Inherits DockControl

        Public Sub New()
            Padding = New Padding(0, 18, 0, 0)
        End Sub

        ''' <summary>
        ''' Only a plain caption bar with the text is drawn. It has no close, options or pin
        ''' buttons, so a window here closes only when code calls Close. SandDock draws those
        ''' buttons in its dock windows' title bars.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, 0, 0, Width, 18)
            e.Graphics.DrawString(Text, Font, SystemBrushes.ActiveCaptionText, 4, 3)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
    End Class

    ''' <summary>A document tab; a Form given to it becomes a child that fills the tab.</summary>
    Public Class TabbedDocument
        Inherits DockControl

        Public Sub New()
        End Sub

        Public Sub New(ByVal manager As SandDockManager, ByVal control As Control, ByVal text As String)
            Me.Manager = manager
            Me.Text = text
            IsOpen = False
            Dim f As Form = TryCast(control, Form)
            If f IsNot Nothing Then
                f.TopLevel = False
                f.FormBorderStyle = FormBorderStyle.None
            End If
            control.Dock = DockStyle.Fill
            Controls.Add(control)
            control.Visible = True
        End Sub

        Public Overrides ReadOnly Property IsTabbedDocument As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Sub Open()
            IsOpen = True
            Manager.DocumentContainer.ShowDocument(Me)
        End Sub

        Protected Overrides Sub Remove()
            Manager.DocumentContainer.RemoveDocument(Me)
        End Sub
    End Class

    ''' <summary>
    ''' Holds dock windows at one side of the form, ContentSize wide (or high); one window shows at a
    ''' time, and the container hides when none is open. Its inner edge can be dragged.
    ''' </summary>
    Public Class DockContainer
        Inherits Panel
        Private Const Grip As Integer = 4
        Private _manager As SandDockManager
        Private _contentSize As Integer = 200
        Private DragFrom As Integer = -1
        ''' <summary>
        ''' The layout tree is kept but never applied: ShowWindow shows one window at a time and
        ''' hides the rest. SandDock instead arranges a container's windows by its split and control
        ''' layout systems, side by side or as tabs.
        ''' </summary>
        Public Property LayoutSystem As LayoutSystemBase

        Public Property Manager As SandDockManager
            Get
                Return _manager
            End Get
            Set(ByVal value As SandDockManager)
                _manager = value
                If value IsNot Nothing Then value.Register(Me)
                For Each d As DockControl In DockControls
                    d.Manager = value
                Next
            End Set
        End Property

        Public Property ContentSize As Integer
            Get
                Return _contentSize
            End Get
            Set(ByVal value As Integer)
                _contentSize = Math.Max(20, value)
                ApplySize()
            End Set
        End Property

        Public ReadOnly Property DockControls As List(Of DockControl)
            Get
                Return Controls.OfType(Of DockControl).ToList
            End Get
        End Property

        Private Sub ApplySize()
            Select Case Dock
                Case DockStyle.Left
                    Padding = New Padding(0, 0, Grip, 0)
                    Width = _contentSize + Grip
                Case DockStyle.Right
                    Padding = New Padding(Grip, 0, 0, 0)
                    Width = _contentSize + Grip
                Case DockStyle.Top
                    Padding = New Padding(0, 0, 0, Grip)
                    Height = _contentSize + Grip
                Case DockStyle.Bottom
                    Padding = New Padding(0, Grip, 0, 0)
                    Height = _contentSize + Grip
            End Select
        End Sub

        Protected Overrides Sub OnDockChanged(ByVal e As EventArgs)
            MyBase.OnDockChanged(e)
            ApplySize()
            Cursor = If(Dock = DockStyle.Left Or Dock = DockStyle.Right, Cursors.VSplit, Cursors.HSplit)
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim dc As DockControl = TryCast(e.Control, DockControl)
            If dc Is Nothing Then Exit Sub
            dc.Manager = Manager
            dc.Dock = DockStyle.Fill
            dc.Cursor = Cursors.Default
            ShowWindow(dc)
        End Sub

        ''' <summary>Shows dc (or, with Nothing, the last open window) and hides the others.</summary>
        Friend Sub ShowWindow(ByVal dc As DockControl)
            If dc Is Nothing Then dc = DockControls.LastOrDefault(Function(d) d.IsOpen)
            For Each d As DockControl In DockControls
                d.Visible = d Is dc
            Next
            Visible = dc IsNot Nothing
            If dc IsNot Nothing Then dc.BringToFront()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            DragFrom = If(Dock = DockStyle.Left Or Dock = DockStyle.Right, Cursor.Position.X, Cursor.Position.Y)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If DragFrom < 0 Then Exit Sub
            Dim p As Integer = If(Dock = DockStyle.Left Or Dock = DockStyle.Right, Cursor.Position.X, Cursor.Position.Y)
            ContentSize += If(Dock = DockStyle.Left Or Dock = DockStyle.Top, p - DragFrom, DragFrom - p)
            DragFrom = p
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            DragFrom = -1
        End Sub
    End Class

    ''' <summary>The tabs of the tabbed documents; it fills the space the dock containers leave.</summary>
    Public Class DocumentContainer
        Inherits DockContainer
        Private WithEvents Tabs As New TabControl

        Public Sub New()
            Dock = DockStyle.Fill
            Tabs.Dock = DockStyle.Fill
            Controls.Add(Tabs)
        End Sub

        ''' <summary>The open documents in tab order.</summary>
        Public ReadOnly Property Documents As List(Of TabbedDocument)
            Get
                Return Tabs.TabPages.Cast(Of TabPage).Select(Function(p) DirectCast(p.Controls(0), TabbedDocument)).ToList
            End Get
        End Property

        Private Function PageOf(ByVal doc As TabbedDocument) As TabPage
            Return TryCast(doc.Parent, TabPage)
        End Function

        Friend Sub ShowDocument(ByVal doc As TabbedDocument)
            Dim page As TabPage = PageOf(doc)
            If page Is Nothing OrElse Not Tabs.TabPages.Contains(page) Then
                page = New TabPage(doc.Text)
                doc.Dock = DockStyle.Fill
                page.Controls.Add(doc)
                AddHandler doc.TextChanged, Sub() page.Text = doc.Text
                Tabs.TabPages.Add(page)
                Renumber()
            End If
            Tabs.SelectedTab = page
            doc.Manager.SetActive(doc)
        End Sub

        Friend Sub RemoveDocument(ByVal doc As TabbedDocument)
            Dim page As TabPage = PageOf(doc)
            If page IsNot Nothing Then
                Dim i As Integer = Tabs.TabPages.IndexOf(page)
                ' The tab beside it is selected first; the selected tab is not removed while others remain.
                If Tabs.TabCount > 1 AndAlso Tabs.SelectedTab Is page Then Tabs.SelectedIndex = If(i > 0, i - 1, 1)
                ' The form's active control leaves the tab first: Mono's TabControl fails when the tab holding it goes.
                Dim host As Form = FindForm()
                If host IsNot Nothing AndAlso host.ActiveControl IsNot Nothing AndAlso page.Contains(host.ActiveControl) Then host.ActiveControl = Tabs
                Tabs.TabPages.Remove(page)
                page.Controls.Remove(doc)
            End If
            Renumber()
            doc.Manager.SetActive(SelectedDocument)
        End Sub

        ''' <summary>Each document's TabIndex is its place among the tabs.</summary>
        Private Sub Renumber()
            Dim docs As List(Of TabbedDocument) = Documents
            For i As Integer = 0 To docs.Count - 1
                docs(i).TabIndex = i
            Next
        End Sub

        Private Sub Tabs_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Tabs.SelectedIndexChanged
            Dim doc As TabbedDocument = SelectedDocument
            If doc IsNot Nothing Then doc.Manager.SetActive(doc)
        End Sub

        ''' <summary>The document of the selected tab, or Nothing.</summary>
        Private ReadOnly Property SelectedDocument As TabbedDocument
            Get
                Dim docs As List(Of TabbedDocument) = Documents
                If Tabs.SelectedIndex < 0 OrElse Tabs.SelectedIndex >= docs.Count Then Return Nothing
                Return docs(Tabs.SelectedIndex)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keeps a form's dock containers and tabbed documents. With AutoSaveLayout, the containers'
    ''' sizes are saved when the owner form closes; LoadLayout restores them.
    ''' </summary>
    Public Class SandDockManager
        Inherits Component

        Public Event ActiveTabbedDocumentChanged As EventHandler
        Public Event DockControlClosing As DockControlClosingEventHandler
        Public Property DockSystemContainer As Control
        Public Property EnableEmptyEnvironment As Boolean
        Public Property AutoSaveLayout As Boolean
        Private ReadOnly Containers As New List(Of DockContainer)
        Private _ownerForm As Form
        Private _active As TabbedDocument
        Private _documents As DocumentContainer

        Public Property OwnerForm As Form
            Get
                Return _ownerForm
            End Get
            Set(ByVal value As Form)
                _ownerForm = value
                AddHandler value.FormClosed, Sub() If AutoSaveLayout Then SaveLayout()
            End Set
        End Property

        Public ReadOnly Property ActiveTabbedDocument As TabbedDocument
            Get
                Return _active
            End Get
        End Property

        Friend Sub Register(ByVal c As DockContainer)
            If TypeOf c Is DocumentContainer Then _documents = DirectCast(c, DocumentContainer) Else If Not Containers.Contains(c) Then Containers.Add(c)
        End Sub

        ''' <summary>The document container among the dock system's controls; one is made when there is none.</summary>
        Public ReadOnly Property DocumentContainer As DocumentContainer
            Get
                If _documents Is Nothing Then
                    Dim found As DocumentContainer = DockSystemContainer.Controls.OfType(Of DocumentContainer).FirstOrDefault
                    If found Is Nothing Then
                        found = New DocumentContainer
                        DockSystemContainer.Controls.Add(found)
                    End If
                    found.Manager = Me
                    found.BringToFront()
                End If
                Return _documents
            End Get
        End Property

        Friend Sub SetActive(ByVal doc As TabbedDocument)
            If doc Is _active Then Exit Sub
            _active = doc
            RaiseEvent ActiveTabbedDocumentChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnDockControlClosing(ByVal e As DockControlClosingEventArgs)
            RaiseEvent DockControlClosing(Me, e)
        End Sub

        ''' <summary>Its dock windows and its open tabbed documents.</summary>
        Public Function GetDockControls() As DockControl()
            Dim l As New List(Of DockControl)
            For Each c As DockContainer In Containers
                l.AddRange(c.DockControls)
            Next
            If _documents IsNot Nothing Then l.AddRange(_documents.Documents)
            Return l.ToArray
        End Function

        Private ReadOnly Property LayoutFile As String
            Get
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TD.SandDock", OwnerForm.GetType.FullName & ".layout")
            End Get
        End Property

        ''' <summary>Writes the dock containers' sizes, one Name=ContentSize line each.</summary>
        Public Sub SaveLayout()
            Directory.CreateDirectory(Path.GetDirectoryName(LayoutFile))
            File.WriteAllLines(LayoutFile, Containers.Select(Function(c) c.Name & "=" & c.ContentSize))
        End Sub

        Public Sub LoadLayout()
            If Not File.Exists(LayoutFile) Then Exit Sub
            For Each ln As String In File.ReadAllLines(LayoutFile)
                Dim p() As String = ln.Split("="c)
                Dim c As DockContainer = Containers.Find(Function(x) x.Name = p(0))
                If c IsNot Nothing AndAlso p.Length = 2 AndAlso IsNumeric(p(1)) Then c.ContentSize = CInt(p(1))
            Next
        End Sub
    End Class
End Namespace
