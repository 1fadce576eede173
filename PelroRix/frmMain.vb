' Main window of a macro editor. Each editor tab is a frmEditor hosted in a SandDock tabbed
' document, and almost every member works on SandDockManager1.ActiveTabbedDocument, so the active
' tab is the shared state. A macro is a password-protected zip holding one .vb file per sub plus a
' meta.dat index. Opening a macro extracts it into a per-tab working folder under dev, and saving
' writes that folder back into the zip. Running or exporting wraps all subs in a generated VB
' class, compiles it with VBCodeProvider and starts the resulting exe. Global keyboard and mouse
' hooks feed the status bar and the Ctrl+Alt+F12 screen crop. On close, each tab records itself
' for the session file.
Imports System.Reflection
Imports System.Text
Imports System.CodeDom.Compiler
Imports System.Threading
Imports System.IO
Imports mcx5.MCX5
Imports macroxeditor
Imports TD.SandDock
Imports QWhale.Editor
Imports QWhale.Common
Imports QWhale.Syntax
Imports QWhale.Syntax.Parsers
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml
Imports System.Xml.Serialization
Imports WindowsInput
Imports PelroRix.MacroX
Imports System.EnterpriseServices.Internal
Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.ComponentModel
Public Class frmMain


    ''' <summary>
    ''' Four type-level modifier flags set by isSpecialChar from a key name. Left and right variants
    ''' of a key feed the same flag.
    ''' </summary>
    Public Shared isCtrl As Boolean = False
    Public Shared isShift As Boolean = False
    Public Shared isAlt As Boolean = False
    Public Shared isWin As Boolean = False


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub


    ''' <summary>
    ''' Replaced by McxEditor.InitPlugin in LoadFunctionTree. Items are used late-bound (key, pic,
    ''' FUnctionName, tag, tags, folder, isFolder, dlg), and the collection is looked up by an
    ''' item's tag in TV1_DoubleClick and KeyWordDialog, so tags double as keys.
    ''' </summary>
    Private FunctionItems As New Collection
    ''' <summary>
    ''' Language object: Load fills it from the resources and translates the form, and NewFile and
    ''' tClosing use it for default names and prompt text.
    ''' </summary>
    Private M As New mcx5.MCX5 ' Initialize language object

    ''' <summary>
    ''' Supplies the function list, the per-function dialogs reached through CallFunction, and the
    ''' screen cropper that raises CropEnd.
    ''' </summary>
    Public McxEditor As New macroxeditor.MCXeditor("en") 'Initialize MCXeditor with the english language
    Private domain As AppDomain
    Private cnt As Integer = 0
    ''' <summary>
    ''' Used in the open and save filters. DefaultExt is written as "*.m5" separately in each
    ''' dialog, so changing the extension means changing both places.
    ''' </summary>
    Public mcxExtension As String = "m5"
    ''' <summary>
    ''' Full path of the tab that was active when the form began closing. It is captured before the
    ''' tabs close and saved as the Active attribute of the session file.
    ''' </summary>
    Private ActiveFileName As String = ""
    Private FuncArray() As String
    Private setOpenLastOpened As Boolean = True

    ''' <summary>
    ''' SessionDocument entries that tClosing appends for each closing tab that has a file on disk.
    ''' FormClosing clears the list first, so the session holds only tabs closed during shutdown.
    ''' </summary>
    Private OpenedFiles As New Collection

    ''' <summary>
    ''' Both hooks are installed at the end of Load and uninstalled in FormClosed.
    ''' </summary>
    Private KHook As New KeyboardHook
    Private MHook As New MouseHook

    ''' <summary>
    ''' While True, ActiveTabbedDocumentChanged does nothing. This keeps the bulk tab creation in
    ''' Load and the bulk closing in FormClosing from reloading the sub list or creating a
    ''' replacement tab through CheckLast.
    ''' </summary>
    Private isLoading As Boolean = True
    Public SessionFile As String = Application.StartupPath & "\session.xml"
    ''' <summary>
    ''' Set and cleared by the keyboard hook handlers. KHookKeyUp needs both flags for the
    ''' Ctrl+Alt+F12 crop.
    ''' </summary>
    Public KeyControlDown As Boolean = False
    Public KeyAltDown As Boolean = False

    ''' <summary>
    ''' Load calls this with "explorer" on TV1 so the function tree uses the Explorer tree style.
    ''' </summary>
    <DllImport("uxtheme.dll", EntryPoint:="SetWindowTheme", ExactSpelling:=True, CharSet:=CharSet.Unicode)>
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal appName As String, ByVal partList As String) As Integer
    End Function

    ''' <summary>
    ''' Rebuilds the function tree from the plugin: FunctionItems is replaced first, then TV1 is
    ''' refilled and sorted.
    ''' </summary>
    Public Sub LoadFunctionTree()
        ' Load macro functions
        FunctionItems = DirectCast(McxEditor.InitPlugin(), Collection)

        Dim itm As Object
        For Each itm In FunctionItems
            If Not itm.isFolder Then
            End If
        Next

        LoadFunctions(FunctionItems, TV1)
        TV1.Sort()

    End Sub

    ''' <summary>
    ''' Refills the tree view from the collection. With no search text, the tree follows the folder
    ''' structure: an item whose folder is "/" becomes a root node, and any other item goes under
    ''' the node found by its folder. A folder's node must therefore be added before its children in
    ''' collection order. With search text, the result is a flat list of non-folder items whose text
    ''' or tags contain the text (case-sensitive). For example, "Click" matches "ClickL".
    ''' </summary>
    Public Sub LoadFunctions(ByVal c As Collection, tv As TreeView, Optional Srch As String = "")
        tv.Nodes.Clear()
        Dim doAdd As Boolean = True
        Dim itm As Object
        For Each itm In c
            ' Each item's image is stored under its key, and both ImageKey and SelectedImageKey
            ' use that key, so the icon stays the same when the node is selected.
            IL1.Images.Add(itm.key, itm.pic)

            Dim tn As New TreeNode
            tn.Text = itm.FUnctionName
            tn.Name = itm.key
            tn.ImageKey = itm.key
            tn.Tag = itm.tag

            If Srch <> "" Then
                doAdd = False
                If tn.Text.Contains(Srch) Then doAdd = True
                If itm.tags.ToString.Contains(Srch) Then doAdd = True
            End If

            tn.SelectedImageKey = itm.key
            Dim fol As String = itm.folder

            If Srch <> "" Then
                If doAdd And Not itm.isFolder Then
                    tv.Nodes.Add(tn)
                End If

            Else

                If itm.folder = "/" Then
                    tv.Nodes.Add(tn)


                Else
                    Dim tns() As TreeNode
                    ' Find matches node Name, which is set to the item's key. A folder item's key
                    ' must equal the folder string its children carry, or tns is empty and tns(0)
                    ' throws.
                    tns = tv.Nodes.Find(fol, True)
                    tns(0).Nodes.Add(tn)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Hooks are removed before the window size is stored.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        KHook.Uninstall()
        MHook.Uninstall()

        SaveWinState()
    End Sub

    ''' <summary>
    ''' Stores the bounds as "width|height|left|top", for example "800|600|10|20". The window is
    ''' switched to Normal first so the stored numbers are the restored bounds rather than the
    ''' maximized ones.
    ''' </summary>
    Public Sub SaveWinState()
        Me.WindowState = FormWindowState.Normal
        If Me.WindowState = FormWindowState.Normal Then
            lic.SaveS("windowstate", Me.Width & "|" & Me.Height & "|" & Me.Left & "|" & Me.Top)
        End If
    End Sub

    ''' <summary>
    ''' Each of the four parts is converted from text to an integer by assignment. A short or
    ''' non-numeric setting throws, the empty Catch swallows it, and the designer size stays.
    ''' </summary>
    Public Sub LoadWinState()
        Try
            Dim winstate As String = lic.GetS("windowstate", "")
            If winstate <> "" Then
                Dim w() As String = Split(winstate, "|")
                Me.Width = w(0)
                Me.Height = w(1)
                Me.Left = w(2)
                Me.Top = w(3)

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Closes the tabs one at a time through SandDock so each one runs tClosing, which shows the
    ''' save prompt and records the session entry. If any Close returns False, the whole form close
    ''' is cancelled and the sub list is refreshed for whichever tab is left active. The dev folder
    ''' is cleaned and the session is written only after every close succeeds. With no active tab,
    ''' the existing session file is left untouched.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not SandDockManager1.ActiveTabbedDocument Is Nothing Then
            ' The list is cleared so only this closing pass is recorded. isLoading is set so tab
            ' changes during the loop do not reach CheckLast, which would open a new blank tab.
            OpenedFiles.Clear()
            isLoading = True
            Dim ClosedNormal As Boolean
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
            ActiveFileName = F.myFullFileName
            ClosedNormal = False

            While SandDockManager1.GetDockControls.Count > 1
                ClosedNormal = SandDockManager1.ActiveTabbedDocument.Close()
                If Not ClosedNormal Then
                    e.Cancel = True
                    isLoading = False
                    LoadSubList()
                    Exit Sub
                End If
            End While
            CleanDevFolder()
            SaveOpenedFiles()

        End If

    End Sub

    ''' <summary>
    ''' F2 inserts a ClickL call at the mouse pointer's screen coordinates, the same text
    ''' InsertClickL produces.
    ''' </summary>
    Private Sub frmMain_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F2 Then
            AddMyCode("ClickL(" & Cursor.Position.X & "," & Cursor.Position.Y & ")")
        End If
    End Sub

    ''' <summary>
    ''' When the licence check fails, the activation dialog is shown. The program continues either
    ''' way, and the demo limits elsewhere depend on lic.isFull.
    ''' </summary>
    Public Sub CheckMyLicence()
        Dim r As Boolean = lic.CheckLicence()
        If Not r Then
            Dim FRM As New frmLic
            FRM.ShowDialog()
            If FRM.isActivated Then
                r = lic.CheckLicence()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Registers the three DLLs from the startup folder in the GAC through Publish.GacInstall. The
    ''' "gac" setting becomes "1" only when all three files existed. If a file is missing or
    ''' GacInstall throws, the setting stays as it was, so CheckGac will try again.
    ''' </summary>
    Public Sub InstallAllGAC()


        Dim l() As String = {"mcx5.dll", "WindowsInput.dll", "AlexPilotti.FTPS.Client.dll"}
        Dim failure As Boolean = False
        Try
            For Each it As String In l
                Dim src As String = Application.StartupPath & "\" & it
                If File.Exists(src) Then
                    Dim i As New Publish
                    i.GacInstall(src)
                Else
                    failure = True
                End If
            Next
            If Not failure Then
                lic.SaveS("gac", "1")
            End If

        Catch ex As Exception
            MsgBox("PelroRix could not install some of its dependencies." & vbCrLf & ex.Message, vbCritical, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' The stored values "1" and "2" both skip installation. Any other value, including the empty
    ''' default, installs again.
    ''' </summary>
    Public Sub CheckGac()

        Dim gac As String = lic.GetS("gac", "")
        If Not gac = "1" And Not gac = "2" Then
            InstallAllGAC()
        End If
    End Sub
    ''' <summary>
    ''' Copies a file from the startup folder into dev, overwriting any existing copy. A missing
    ''' source file is skipped without error.
    ''' </summary>
    Public Sub CopyToDev(ByVal fname As String)
        Dim mcx5 As String = Application.StartupPath & "\" & fname

        Dim dest As String = Application.StartupPath & "\dev"
        If File.Exists(mcx5) Then
            File.Copy(mcx5, dest & "\" & IO.Path.GetFileName(mcx5), True)
        End If
    End Sub

    ''' <summary>
    ''' Creates the hidden dev folder and places mcx5, WindowsInput and the FTPS client beside the
    ''' exes that RunMacro builds there, so those exes find the assemblies they reference in their
    ''' own folder. Any error is swallowed.
    ''' </summary>
    Private Sub PrepareDLLs()
        Try

            Dim folder As String = Application.StartupPath & "\dev"
            If Not Directory.Exists(folder) Then
                Dim di As IO.DirectoryInfo = IO.Directory.CreateDirectory(folder)
                di.Attributes = FileAttributes.Directory Or FileAttributes.Hidden
            End If

            CopyToDev("mcx5.dll")
            CopyToDev("WindowsInput.dll")
            CopyToDev("AlexPilotti.FTPS.Client.dll")

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. The current directory is set first because CleanDevFolder and SaveMacro0
    ''' use the relative path "dev". NewFile creates the tab that OpenSession loads its first file
    ''' into. isLoading is cleared only after the session is restored, and LoadSubList then runs
    ''' once for the final active tab.
    ''' </summary>
    <STAThread()>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Directory.SetCurrentDirectory(Application.StartupPath)
        CheckMyLicence()
        LoadFunctionTree()
        M.LoadLanguage(My.Resources.ResourceManager, "en")
        M.Translate(Me)

        CleanDevFolder()
        PrepareDLLs()
        NewFile()
        ' Placeholder entry: LoadSubList near the end of Load clears the list and adds the real
        ' sub names.
        SubList.Items.Add("Main")
        SubList.SelectedIndex = 0
        LoadWinState()
        OpenSession()

        KHook.Install()
        MHook.Install()
        ' The hooks call back into these handlers, which update the modifier flags, the crop
        ' shortcut and the mouse label.
        AddHandler KHook.KeyDown, AddressOf KHookKeyDown
        AddHandler KHook.KeyUp, AddressOf KHookKeyUp
        AddHandler MHook.MouseMove, AddressOf MHookMove
        SetWindowTheme(TV1.Handle, "explorer", Nothing)
        isLoading = False
        LoadSubList()
        SandDockManager1.LoadLayout()
        SandDockManager1.AutoSaveLayout = True
    End Sub

    ''' <summary>
    ''' Shows the pointer's screen position as "XxY", for example "640x480".
    ''' </summary>
    Public Sub MHookMove()
        lblMousePos.Text = Cursor.Position.X & "x" & Cursor.Position.Y
    End Sub
    Public Sub InsertClickL()
        Dim txt As String = "ClickL(" & Cursor.Position.X & "," & Cursor.Position.Y & ")"
        AddMyCode(txt)
    End Sub


    ''' <summary>
    ''' Generic, left and right virtual keys all count. Pressing either Ctrl or either Alt sets its
    ''' flag.
    ''' </summary>
    Public Sub KHookKeyDown(ByVal vk As KeyboardHook.VKeys)
        If vk = KeyboardHook.VKeys.CONTROL Or vk = KeyboardHook.VKeys.LCONTROL Or vk = KeyboardHook.VKeys.RCONTROL Then
            KeyControlDown = True
        End If
        If vk = KeyboardHook.VKeys.MENU Or vk = KeyboardHook.VKeys.LMENU Or vk = KeyboardHook.VKeys.RMENU Then
            KeyAltDown = True
        End If
    End Sub


    ''' <summary>
    ''' Maps a key name to one of the type-level flags. Only the L/R names and "WIN" are matched, so
    ''' names such as "CONTROL" or "SHIFT" change nothing.
    ''' </summary>
    Private Sub isSpecialChar(ByVal k As String, ByVal isDown As Boolean)
        'if the pressed value is Control 
        If k = "LCONTROL" Or k = "RCONTROL" Then
            If isDown Then
                isCtrl = True
            Else
                isCtrl = False
            End If
        End If
        'if the pressed value is Shift 
        If k = "LSHIFT" Or k = "RSHIFT" Then
            If isDown Then
                isShift = True
            Else
                isShift = False
            End If
        End If
        'if the pressed value is Alt 
        If k = "LMENU" Or k = "RMENU" Then
            If isDown Then
                isAlt = True
            Else
                isAlt = False
            End If
        End If
        'if the pressed value is Win
        If k = "WIN" Then
            If isDown Then
                isWin = True
            Else
                isWin = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' The F12 check runs before the modifier flags are reset. So Ctrl down, Alt down, F12 released
    ''' opens the cropper. Releasing Alt before F12 clears KeyAltDown, and nothing happens. The
    ''' cropped image is saved into the active tab's working folder.
    ''' </summary>
    Public Sub KHookKeyUp(ByVal vk As KeyboardHook.VKeys)
        If KeyControlDown And KeyAltDown And vk = KeyboardHook.VKeys.F12 Then

            McxEditor.ScreenCropper(Me.currentDevFolder)

            ' A cancelled crop never reaches CropEnd, so its handler may still be attached.
            RemoveHandler McxEditor.CropEnd, AddressOf CropEnd
            ' Removing first keeps the handler attached at most once, so a finished crop inserts
            ' exactly one ClickPicture line. Removing a delegate that is not attached does
            ' nothing.
            AddHandler McxEditor.CropEnd, AddressOf CropEnd

        End If
        If vk = KeyboardHook.VKeys.CONTROL Or vk = KeyboardHook.VKeys.LCONTROL Or vk = KeyboardHook.VKeys.RCONTROL Then
            KeyControlDown = False
        End If
        If vk = KeyboardHook.VKeys.MENU Or vk = KeyboardHook.VKeys.LMENU Or vk = KeyboardHook.VKeys.RMENU Then
            KeyAltDown = False
        End If
    End Sub

    ''' <summary>
    ''' Only the file name of the crop is put into the call; the folder part is dropped. The handler
    ''' then detaches itself, so a crop started from ToolStripLabel5, which attaches no handler,
    ''' inserts no code.
    ''' </summary>
    Public Sub CropEnd(ByVal fName As String)
        AddMyCode("ClickPicture(""" & IO.Path.GetFileName(fName) & """)")
        RemoveHandler McxEditor.CropEnd, AddressOf CropEnd
    End Sub


    ''' <summary>
    ''' Replaces the active editor's text with the fixed text file, if it exists. TestCodeSave
    ''' writes that text back to the same file.
    ''' </summary>
    Public Sub TestCodeLoad()
        Dim myTxtFile As String = "c:\test.txt"

        If File.Exists(myTxtFile) Then

            SourceCode = File.ReadAllText(myTxtFile)

        End If
    End Sub

    Public Sub TestCodeSave()
        Dim myTxtFile As String = "c:\test.txt"
        ' Save to disk
        File.WriteAllText(myTxtFile, SourceCode)
    End Sub


    Private Sub TV1_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TV1.AfterSelect

    End Sub

    ''' <summary>
    ''' Finds items whose tag ends with f and shows the first one. Because the match uses Like, the
    ''' characters *, ? and # in f act as wildcards. For example, "ClickL" matches the tag
    ''' "Mouse.ClickL".
    ''' </summary>
    Public Sub CallFunction(ByVal f As String)

        Dim M = (From itm As Object In FunctionItems _
                 Where itm.tag Like "*" & f _
                 Select itm)

        MsgBox(M(0))
    End Sub


    ''' <summary>
    ''' The selected node's Tag is used as the key into FunctionItems. Nodes with an empty tag, or a
    ''' tag not in the collection, do nothing.
    ''' </summary>
    Private Sub TV1_DoubleClick(sender As Object, e As EventArgs) Handles TV1.DoubleClick
        If TV1.SelectedNode Is Nothing Then Exit Sub
        Dim key As String = TV1.SelectedNode.Tag

        If key <> "" Then
            If FunctionItems.Contains(key) Then

                ' Mono's TreeView raises DoubleClick again for each click made while this handler
                ' runs (Klick waits for one), so the function runs once the double-click is done.
                BeginInvoke(Sub()
                                ' This is the same dialog call as KeyWordDialog except for the
                                ' second argument, which is the dev folder here and empty there.
                                ' The returned code goes onto a new line through AddMyCode instead
                                ' of replacing the current line.
                                Dim newCode As String = McxEditor.CallFunction(FunctionItems(key).dlg, currentDevFolder, currentDevFolder)
                                AddMyCode(newCode)
                            End Sub)

            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs)
        Dim asm As Assembly = Assembly.LoadFrom("X:\VS2008projects\mcx5\mcx5\bin\Debug\mcx5.dll")

        Dim t As Type = asm.GetType("mcx5.MCX5")

        Dim o As Object = Activator.CreateInstance(t)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)


    End Sub

    Private Sub TX1_Load(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TX1_LocationChanged(sender As Object, e As System.EventArgs)
    End Sub

    Private Sub Button2_CursorChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TX1_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        MsgBox("DOUBLECLICK")
    End Sub

    Private Sub TX1_MouseEnter(sender As Object, e As System.EventArgs)
        Me.Text = "ENTER"
    End Sub

    Private Sub TX1_MouseWheel(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub TX1_Load_1(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub TX1_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        MsgBox("CLICK")
    End Sub

    Private Sub TX1_MouseCaptureChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub BeendenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click_2(sender As System.Object, e As System.EventArgs)

    End Sub


    Private Sub NeuToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NeuToolStripMenuItem.Click
        NewFile()
    End Sub


    ''' <summary>
    ''' A tab without a file goes through the Save As dialog. Otherwise the archive at the known
    ''' path is overwritten and the tab title becomes the file name without extension. This returns
    ''' False only when the dialog is cancelled or blocked by the demo check.
    ''' </summary>
    Public Function SaveMacro(sender As TabbedDocument) As Boolean

        Dim F As frmEditor = sender.Controls(0)
        If F.isNewFile Then
            Return SaveMacroDialog(sender)
        Else
            sender.Text = SaveMacro0(F.myFullFileName, F)

            Return True
        End If

    End Function

    ''' <summary>
    ''' In the demo version, a message is shown and False is returned. Otherwise the tab's file name
    ''' is suggested, and on OK the macro is zipped to the chosen path and the tab is retitled.
    ''' </summary>
    Public Function SaveMacroDialog(sender As TabbedDocument) As Boolean
        If lic.isFull Then
            Dim F As frmEditor = sender.Controls(0)

            Dim SaveFile As New SaveFileDialog
            SaveFile.Title = "Save Macro"
            SaveFile.FileName = F.myFileName
            SaveFile.Filter = "PelroRix Files (*." & mcxExtension & ")|*." & mcxExtension
            SaveFile.DefaultExt = "*.m5"

            If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
                sender.Text = SaveMacro0(SaveFile.FileName, F)
                Return True
            Else
                Return False
            End If
        Else
            MsgBox("Saving files is not supported in the demo version.", MsgBoxStyle.Information)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Before building, this takes the same step as RunMacro: GotoSub on the selected sub, then
    ''' CreateEXE, which reads the code from F.myCodes. The return value shows only whether the
    ''' dialog was confirmed; CreateEXE's result is not checked here.
    ''' </summary>
    Public Function SaveExeDialog(sender As TabbedDocument) As Boolean

        Dim F As frmEditor = sender.Controls(0)

        Dim SaveFile As New SaveFileDialog
        SaveFile.Title = "Create EXE"
        SaveFile.FileName = Path.GetFileNameWithoutExtension(F.myFileName)
        SaveFile.Filter = "EXE files|*.exe"
        SaveFile.DefaultExt = "*.exe"

        If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            F.GotoSub(SubList.Text)
            CreateEXE(SaveFile.FileName)
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes one line per sub as "Name|type|Parameter|ReturnType", with type defaulting to "sub".
    ''' For example, onKey with parameter k becomes "onKey|sub|k|". OpenMacroForm splits on "|", so
    ''' a pipe inside any field would shift the fields when the file is read back.
    ''' </summary>
    Private Function SubGetMeta(ByVal F As frmEditor) As String
        Dim SB As New StringBuilder
        For Each itm As CodeVault In F.myCodes
            Dim t As String = "sub"
            If itm.Type <> "" Then t = itm.Type

            SB.AppendLine(itm.Name & "|" & t & "|" & itm.Parameter & "|" & itm.ReturnType)
        Next
        Return SB.ToString

    End Function

    ''' <summary>
    ''' Saves a tab as an archive in four steps. The shown sub's text is copied into myCurrentCode
    ''' so the saved code is not stale. Every sub and meta.dat are written into dev\&lt;myCode&gt;.
    ''' That whole folder is zipped recursively into fName, including a res subfolder if one exists.
    ''' Finally the tab's file state is updated. Returns the title for the tab.
    ''' </summary>
    Public Function SaveMacro0(ByVal fName As String, ByVal F As frmEditor) As String
        Dim S As SyntaxEdit = F.Controls("SEdit")


        ' This is a relative path. It resolves under the startup folder only because frmMain_Load
        ' sets the current directory there.
        Dim tmpName As String = "dev\" & F.myCode & "\"
        ' Mono maps backslashes in absolute paths only (CreateDirectory, the zip's folder scan).
        tmpName = Path.GetFullPath(tmpName)
        If Not Directory.Exists(tmpName) Then
            Directory.CreateDirectory(tmpName)
        End If

        ' Subs other than the shown one already hold their text in myCodes. Only the shown sub's
        ' text lives in the editor.
        F.myCurrentCode.Code = S.Text

        For Each Code As CodeVault In F.myCodes
            File.WriteAllText(tmpName & Code.Name & ".vb", Code.Code)
        Next
        File.WriteAllText(tmpName & "meta.dat", SubGetMeta(F))

        Dim z As New FastZip
        ' OpenMacroForm extracts with the same password, so both places must change together.
        z.Password = "test"
        z.CreateEmptyDirectories = True
        z.CreateZip(fName, tmpName, True, "")

        ' After a save, the tab counts as an existing, unchanged file. Later saves overwrite fName
        ' without asking, and tClosing records it for the session.
        F.isNewFile = False
        F.myFileName = IO.Path.GetFileName(fName)
        F.Text = IO.Path.GetFileNameWithoutExtension(fName)
        F.myFullFileName = fName


        F.Changed = False
        Return F.Text
    End Function

    ''' <summary>
    ''' Writes only the editor's visible text with SyntaxEdit.SaveFile, not the zip archive that
    ''' SaveMacro0 produces. The tab is marked saved only when SaveFile reports success.
    ''' </summary>
    Public Function SaveMacroDialog2(sender As TabbedDocument) As Boolean
        Dim F As frmEditor = sender.Controls(0)
        Dim Edit As SyntaxEdit = F.Controls("SEdit")
        Dim SaveFile As New SaveFileDialog
        SaveFile.Title = "Makro speichern"
        SaveFile.FileName = F.myFileName
        SaveFile.Filter = "MacroX Dateien (*." & mcxExtension & ")|*." & mcxExtension
        SaveFile.DefaultExt = "*.m5"

        If SaveFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Edit.SaveFile(SaveFile.FileName) Then
                F.isNewFile = False
                F.myFileName = IO.Path.GetFileName(SaveFile.FileName)
                sender.Text = F.Text
                F.myFullFileName = SaveFile.FileName
                F.Changed = False
            End If
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Attached to every tab's Closing event in NewFile. Yes saves the file, and a failed or
    ''' cancelled save cancels the close. Cancel cancels the close. No discards the changes. The
    ''' session check runs after the prompt, so a new file saved here already counts as a file on
    ''' disk and is recorded with its scroll position.
    ''' </summary>
    Public Function tClosing(sender As TabbedDocument, e As DockControlClosingEventArgs) As Boolean
        Dim F As frmEditor = sender.Controls(0)
        Dim AllowClose As Boolean = True
        Dim doSave As Boolean = False
        If F.Changed Then

            Dim FRM As New frmMsgBox
            FRM.Label1.Text = M.Translate("dialog_filesave", F.myFileName)

            FRM.ShowDialog()

            If FRM.DialogResult = Windows.Forms.DialogResult.Yes Then
                AllowClose = True
                doSave = SaveMacro(sender)
                If Not doSave Then
                    'Cancel the close
                    e.Cancel = True
                End If
            ElseIf FRM.DialogResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                AllowClose = False
            ElseIf FRM.DialogResult = Windows.Forms.DialogResult.No Then
                AllowClose = True
            End If

        End If

        If Not F.isNewFile Then
            ' Keep the state of the opened File.

            Dim SD As New SessionDocument
            SD.FileName = F.myFullFileName
            SD.WindowOriginX = F.SEdit.Scrolling.WindowOriginX
            SD.WindowOriginY = F.SEdit.Scrolling.WindowOriginY
            SD.Index = sender.TabIndex

            OpenedFiles.Add(SD)
        End If

        Return AllowClose

    End Function
    ''' <summary>
    ''' Raised by the editor with a keyword. Matches tags that end with "." plus the keyword,
    ''' ignoring case. For example, "clickl" matches "Mouse.ClickL" but not "Mouse.DoubleClickL".
    ''' The dialog opens only when exactly one item matches, and its result replaces the current
    ''' line through EditLineCode.
    ''' </summary>
    Public Sub KeyWordDialog(ST As String)
        If ST <> "" Then
            Dim all = (From itm As Object In FunctionItems _
                      Where itm.tag.ToString.ToLower Like "*." & ST.ToLower _
                      Select itm)

            If all.Count = 1 Then
                Dim newCode As String = McxEditor.CallFunction(FunctionItems(all(0).tag).dlg, "", currentDevFolder)
                EditLineCode(newCode)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Marks the active tab title with "*". The active tab is taken to be the editor that raised
    ''' the event.
    ''' </summary>
    Public Sub SourceChanged(ByVal fname As String)
        SandDockManager1.ActiveTabbedDocument.Text = IO.Path.GetFileNameWithoutExtension(fname) & "*"
    End Sub


    ''' <summary>
    ''' Creates a tab with the default subs onTimer, onKey (parameter k) and GLOBAL, and wires the
    ''' editor events and the close prompt. Dispose as the close action frees the editor when its
    ''' tab closes. Changed is reset after the subs are added so an untouched new tab closes without
    ''' a prompt. Open makes the new tab the active one.
    ''' </summary>
    Public Sub NewFile()

        Dim F As New frmEditor
        F.CreateNewFile()
        F.myFileName = M.Translate("defaultfilename", Nothing)
        F.isNewFile = True
        F.AddNewSub("onTimer", "sub", "", "", "'onTimer triggers every second")
        F.AddNewSub("onKey", "sub", "k", "", "'onKey triggers when a key was pressed down")
        F.AddNewSub("GLOBAL", "sub", "", "", "'Global Header")
        Dim Doc As DockControl = New TabbedDocument(SandDockManager1, F, M.Translate("defaultfile", Nothing))
        Doc.CloseAction = DockControlCloseAction.Dispose
        AddHandler F.Enter, AddressOf EditorEntered
        AddHandler F.SourceChanged, AddressOf SourceChanged
        AddHandler F.KeyWordDialog, AddressOf KeyWordDialog
        AddHandler Doc.Closing, AddressOf tClosing

        F.Changed = False
        Doc.Open()
    End Sub

    Public Sub EditorEntered()

    End Sub

    Private Sub ToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton1.Click
        NewFile()
    End Sub

    Private Sub AddTextToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' If the caret's line has text, a new line is opened below it first, so inserted code never
    ''' splits an existing line. For example, with the caret on "Wait(100)", "ClickL(10,20)" lands
    ''' on the line below. The trailing CRLF leaves the caret on a fresh line for the next insert.
    ''' </summary>
    Public Sub AddMyCode(c As String)

        Dim F As Form = SandDockManager1.ActiveTabbedDocument.Controls(0)
        Dim FEdit As SyntaxEdit = F.Controls("SEdit")

        If FEdit.Lines(FEdit.Position.Y).Length <> 0 Then
            FEdit.NewLineBelow()
        End If

        FEdit.InsertBlock(c & vbCrLf)
    End Sub

    ''' <summary>
    ''' An empty string does nothing. Otherwise the text is split at CR. The first piece replaces
    ''' the whole current line, and each later piece, with spaces trimmed, is inserted below
    ''' followed by CRLF.
    ''' </summary>
    Public Sub EditLineCode(c As String)

        If c <> "" Then
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

            Dim arr() As String = c.Split(vbCr)

            If arr.Count > 0 Then
                F.SEdit.Lines(F.SEdit.Position.Y) = arr(0)
                F.SEdit.NewLineBelow()
                For i As Integer = 1 To arr.Count - 1
                    F.SEdit.InsertBlock(Trim(arr(i)) & vbCrLf)
                Next

            End If
        End If

    End Sub

    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click

        openMacroFile()


    End Sub

    Private Sub ToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click

        RunMacro()
    End Sub

    ''' <summary>
    ''' Builds the exe as dev\&lt;myCode&gt;.exe, next to the working folder, where CleanDevFolder's
    ''' *.exe sweep removes it. In the demo version, CreateEXE returns a token string, which is
    ''' passed as the command-line argument that the generated Main checks. In the full version, it
    ''' returns a Boolean. The editor is locked while the process runs.
    ''' </summary>
    Public Sub RunMacro()

        Dim exeFname As String = ""
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

        F.GotoSub(SubList.Text)


        Dim exeFile As String = Me.currentDevFolder & ".exe"

        If Not lic.isFull Then
            Dim ret As Object = CreateEXE(exeFile)
            If TypeOf (ret) Is String Then
                exeFname = ret
            Else
                Exit Sub
            End If

        Else
            ' CreateEXE returns an Object; in the full version it holds a Boolean, and Not works
            ' on it through late binding.
            If Not CreateEXE(exeFile) Then Exit Sub
        End If


        Try

            F.isRunning = True
            CheckCurrentRuning()
            F.PRO.StartInfo.FileName = exeFile
            If Not lic.isFull Then
                F.PRO.StartInfo.Arguments = exeFname
            End If

            'Disable Editing of Source code
            F.SeditEnabled = False
            F.PRO.Start()


        Catch ex As Exception
            F.SeditEnabled = True
            F.isRunning = False
            CheckCurrentRuning()
            ' No process started, so there is no exit to wait for.
            Exit Sub
        End Try


        ' Polls instead of blocking so the message loop keeps running. That lets btnStop reach
        ' StopMacro while the macro runs. The 10 ms sleep keeps the loop from spinning.
        While Not F.PRO.HasExited
            Application.DoEvents()
            System.Threading.Thread.Sleep(10)

        End While

        F.isRunning = False
        CheckCurrentRuning()
        F.SeditEnabled = True

    End Sub


    ''' <summary>
    ''' Same start sequence as RunMacro, but it blocks in WaitForExit, so the calling thread is held
    ''' until the macro exits. It passes no demo token.
    ''' </summary>
    Public Sub ThreadStartMacro(exeFile As String)
        Dim F As frmEditor = (SandDockManager1.ActiveTabbedDocument.Controls(0))

        Try

            F.isRunning = True
            CheckCurrentRuning()
            F.PRO.StartInfo.FileName = exeFile

            'Disable Editing of Source code
            F.SeditEnabled = False
            F.PRO.Start()

            F.PRO.WaitForExit()
            F.SeditEnabled = True
            F.isRunning = False
            CheckCurrentRuning()

        Catch ex As Exception
            F.SeditEnabled = True
            F.isRunning = False
            CheckCurrentRuning()
        End Try
    End Sub

    ''' <summary>
    ''' The flags and toolbar are reset before Kill. If Kill throws because the process never
    ''' started or has already exited, the toolbar is still re-enabled. RunMacro's loop then sees
    ''' HasExited and unlocks the editor.
    ''' </summary>
    Public Sub StopMacro()

        Try
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
            F.isRunning = False
            CheckCurrentRuning()
            F.PRO.Kill()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds a 5-character token from the 18 symbols, with Randomize seeding from the timer. Each
    ''' index is Ceiling(Rnd * 18 - 1). For example, Rnd = 0.52 gives 9.36 - 1 = 8.36, which rounds
    ''' up to 9, so the symbol is "2". CreateEXE uses the token to tie a demo exe to the run that
    ''' built it.
    ''' </summary>
    Public Function GetRndCode() As String
        Dim l() As String = {"a", "b", "c", "d", "e", "f", "g", "x", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0"}
        Randomize()
        Dim tmpK As String = ""



        For i As Integer = 1 To 5
            Dim p As Integer = Math.Ceiling((Rnd() * l.Count) - 1)
            tmpK &= l(p)

        Next
        Return tmpK

    End Function


    'Routine to build the file
    Public Function CreateEXE(ByVal FileName As String) As Object
        ' Assembles one VB source text from fixed lines, resource text and every sub of the active
        ' tab, then compiles it to FileName. Returns False when the name is empty or compilation
        ' fails. On success it returns True in the full version and the run token in the demo
        ' version.
        If FileName = "" Then
            MsgBox("You need to enter a file name")
            Return False
        End If

        Dim options As New Dictionary(Of String, String)()
        options.Add("CompilerVersion", "v4.0")

        Dim provider As New VBCodeProvider(options)
        ' The compiler options (/m:Class1) name Class1 as the entry class, matching the "Public
        ' Class Class1" generated below. /target:winexe produces an exe without a console window.
        Dim cp As New CompilerParameters

        'Generate EXE and not Dll 
        cp.GenerateExecutable = True
        'Output file name 
        cp.OutputAssembly = FileName
        'Applicational type  
        cp.CompilerOptions = "/target:winexe /m:Class1 /optimize /platform:x86"

        ' The working folder is created hidden if missing, because the res folder is looked up
        ' under it.
        If Not Directory.Exists(Me.currentDevFolder) Then
            Dim di As IO.DirectoryInfo = IO.Directory.CreateDirectory(Me.currentDevFolder)
            di.Attributes = FileAttributes.Directory Or FileAttributes.Hidden
        End If

        'Embed Resources
        Dim resfolder = Me.currentDevFolder & "\res\"
        ' Every file directly in res is embedded. Subfolders are not scanned.
        If Directory.Exists(resfolder) Then
            For Each fi As String In Directory.GetFiles(resfolder)
                cp.EmbeddedResources.Add(fi)
            Next
        End If

        'Add necessary references 
        Dim _Ref() As String = New String() {"System.Windows.Forms.dll", "System.Data.dll", "System.Drawing.dll", "Microsoft.VisualBasic.dll", "System.dll"}

        cp.ReferencedAssemblies.AddRange(_Ref)
        cp.GenerateInMemory = True
        ' Both runtime assemblies are referenced from the startup folder. PrepareDLLs puts copies
        ' in dev, where the built exe runs.
        cp.ReferencedAssemblies.Add(Application.StartupPath & "\mcx5.dll")
        cp.ReferencedAssemblies.Add(Application.StartupPath & "\windowsinput.dll")

        cp.IncludeDebugInformation = False
        cp.TreatWarningsAsErrors = False

        ' Option Strict Off and Option Explicit Off let macro code use undeclared and late-bound
        ' variables.
        Dim myCode As New Collection
        myCode.Add("Option Strict Off")
        myCode.Add("Option Explicit Off")
        myCode.Add("Imports System")
        myCode.Add("Imports System.Resources")
        myCode.Add("Imports System.Reflection")
        myCode.Add("Imports System.Windows.Forms")
        myCode.Add("Imports System.Runtime.Serialization")
        myCode.Add("Imports System.Data")
        myCode.Add("Imports System.Data.OleDb")
        myCode.Add("Imports System.Runtime.InteropServices")
        myCode.Add("Imports Microsoft.VisualBasic")
        myCode.Add("Imports System.Threading")
        myCode.Add("Imports mcx5.MCX5")
        myCode.Add("Imports mcx5")
        myCode.Add("Imports WindowsInput")
        myCode.Add("Imports System.ComponentModel")
        myCode.Add("<Assembly: System.Reflection.AssemblyTitle(""PelroRix Macro"")> ")
        myCode.Add("<Assembly: System.Reflection.AssemblyDescription(""Macro compiled by PelroRix"")>")
        myCode.Add("<Assembly: System.Reflection.AssemblyCompany(""Soltaria"")>")
        myCode.Add("<Assembly: System.Reflection.AssemblyProduct(""PelroRix"")>")
        myCode.Add("<Assembly: System.Reflection.AssemblyCopyright(""" & Date.Now.Year & " by PelroRix"")>")
        myCode.Add("<Assembly: System.Reflection.AssemblyTrademark(""PelroRix"")>")
        myCode.Add("<Assembly: System.Reflection.AssemblyVersion(""1.0.0.0"")>")
        myCode.Add("Public Class Class1")
        myCode.Add(My.Resources.preload_header.ToString)

        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)


        ' Each sub becomes a Public Shared member with a lower-cased name; VB's case-insensitive
        ' names keep calls working. For example, Add / function / "a, b" / Integer becomes "Public
        ' Shared function add(a, b) as Integer", then the code, then "End function". An empty Type
        ' is written back as "sub" on the CodeVault itself.
        For Each fct As CodeVault In F.myCodes
            Dim n As String = ""
            If fct.Type = "function" Then n = " as " & fct.ReturnType
            If fct.Type = "" Then fct.Type = "sub"
            Dim fname As String = fct.Name.ToLower
            Dim IsSTAFunc As String = ""

            ' Check for main sub and add STAThread() to main().
            If fname = "main" Then
                IsSTAFunc = "<STAThread()> _"
                fname = "_RunCode" 'Replace main with _runCode so STAThread can stay under the main() Entry point of VB.net
            End If


            ' GLOBAL's code is inserted as is at class level with no wrapper, so it may hold only
            ' class-level declarations.
            If fname <> "global" Then
                If IsSTAFunc <> "" Then myCode.Add(IsSTAFunc)
                myCode.Add("Public Shared " & fct.Type & " " & fname & "(" & fct.Parameter & ")" & n)
                myCode.Add(fct.Code)
                myCode.Add("End " & fct.Type)
            ElseIf fname = "global" Then 'Add Global Header
                myCode.Add(fct.Code)
            End If

        Next
        ' A new token is made on every build, so each demo exe accepts only the token of the run
        ' that built it.
        Dim tcode As String = GetRndCode()
        myCode.Add("<STAThread()> _")
        myCode.Add("Public Shared Sub Main(ByVal args As String())")


        ' In the demo version, the generated Main shows a message and ends unless the token is
        ' among the arguments. RunMacro passes that token.
        If Not lic.isFull Then
            myCode.Add("_rc = """ & tcode & """")
            myCode.Add("if Array.IndexOf(args,_rc) =-1 then")
            myCode.Add("MsgBox(""This EXE file was created with the demo version of PelroRix. In the full version of PelroRix you can create and run EXE files without any limitations."")")
            myCode.Add("End")
            myCode.Add("end if")
        End If

        ' Main then sets up visual styles and the keyboard hook, starts MacroThread as STA, and
        ' joins it, so Main returns only when the macro thread finishes.
        myCode.Add(My.Resources.preload_sub_timer.ToString)
        myCode.Add("Application.EnableVisualStyles()")
        myCode.Add("_KeyboardHook.SetHook()")
        myCode.Add("AddHandler _KeyboardHook.onKeyUp,AddressOf _onKeyUp")
        myCode.Add("AddHandler _KeyboardHook.onKeyDown,AddressOf _onKeyDown")
        myCode.Add("MacroThread.SetApartmentState(ApartmentState.STA)")
        myCode.Add("MacroThread.Start()")
        myCode.Add("MacroThread.Join()")
        myCode.Add("End Sub")
        myCode.Add(My.Resources.preload_controlwindow.ToString)
        myCode.Add("End Class")
        ' The keyboard hook class is appended after End Class as a separate top-level class in the
        ' same source.
        myCode.Add(My.Resources.class_keyboardhook.ToString)

        Dim source_code As String = ""

        For Each itm As String In myCode
            source_code &= itm & Environment.NewLine
        Next


        Dim cr As CompilerResults = provider.CompileAssemblyFromSource(cp, New String() {source_code})

        Dim F1 As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

        ' On errors, the compiler errors go to the editor's error list and no file is counted as
        ' built. On success, the log window is closed.
        If cr.Errors.Count > 0 Then
            For Each itm As Object In cr.Errors
                F1.CErrors = cr.Errors
                F1.Loglist.Items.Clear()
                F1.ListErrors()

            Next
            Return False
        End If
        F1.LogWindow.Close()

        If lic.isFull Then
            Return True
        Else
            Return tcode
        End If
    End Function

    ''' <summary>
    ''' Working folder of the active tab: startup\dev\&lt;myCode&gt;, with no trailing backslash.
    ''' Callers append "\res" or ".exe". For example, myCode "abc" gives ...\dev\abc and
    ''' ...\dev\abc.exe. Throws when no tab is active.
    ''' </summary>
    Public ReadOnly Property currentDevFolder As String
        Get
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
            Return (Application.StartupPath & "\dev\" & F.myCode)

        End Get
    End Property



    Public ReadOnly Property currentDevCode As String
        Get
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
            Return F.myCode

        End Get
    End Property
    ''' <summary>
    ''' Gets or sets the active editor's full text through the control named "SEdit".
    ''' </summary>
    Private Property SourceCode() As String
        Get
            Dim F As Form = SandDockManager1.ActiveTabbedDocument.Controls(0)
            Dim Edit As SyntaxEdit = F.Controls("SEdit")
            Return Edit.Text
        End Get
        Set(ByVal value As String)
            Dim F As Form = SandDockManager1.ActiveTabbedDocument.Controls(0)
            Dim Edit As SyntaxEdit = F.Controls("SEdit")
            Edit.Text = value

        End Set
    End Property

    Private Sub AusführenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles AusführenToolStripMenuItem.Click
        RunMacro()
    End Sub

    ''' <summary>
    ''' The dragged TreeNode itself is the drag data, offered with the Copy effect.
    ''' </summary>
    Private Sub TV1_ItemDrag(sender As Object, e As System.Windows.Forms.ItemDragEventArgs) Handles TV1.ItemDrag
        DoDragDrop(e.Item, DragDropEffects.Copy)
    End Sub


    ''' <summary>
    ''' The relative file name resolves in the current directory, which Load sets to the startup
    ''' folder.
    ''' </summary>
    Public Sub WriteResource()



        Dim resWriter As New ResourceWriter("test.test")


        With resWriter
            .AddResource("Hallo", "Welt")
            .AddResource("AAA", "BBB")
            .Close()
        End With

    End Sub



    Private Sub ToolStripLabel2_Click(sender As System.Object, e As System.EventArgs)
        Dim fRes As New frmRes

        fRes.ShowDialog()

    End Sub

    Private Sub ToolStripLabel3_Click(sender As System.Object, e As System.EventArgs)


    End Sub


    Public Sub Button1Clicked()


    End Sub

    Private Sub ToolStripLabel4_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Public Sub SearchFun()

    End Sub

    ''' <summary>
    ''' SuppressKeyPress stops the Enter key from going on to the text box as a character.
    ''' </summary>
    Private Sub txtFunSearch_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SearchFun()
        End If
    End Sub

    Private Sub txtFunSearch_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)


    End Sub

    Private Sub txtFunSearch_KeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    Private Sub ToolStripLabel6_Click(sender As System.Object, e As System.EventArgs)
        TV1.Sort()
    End Sub


    ''' <summary>
    ''' Returns True when every named control in the panel has empty text. An empty name array also
    ''' gives True.
    ''' </summary>
    Public Function isZero(ByVal pan As Panel, ByVal C() As String) As Boolean
        Dim r As Boolean = True
        For Each i As String In C
            Dim tx As Control = GetControl(pan, i)
            If tx.Text <> "" Then r = False
        Next
        Return r
    End Function

    ''' <summary>
    ''' Linear search by Name over the panel's direct children only. When nothing matches, the
    ''' function falls through and returns Nothing.
    ''' </summary>
    Public Function GetControl(ByVal pan As Panel, ByVal name As String) As Control
        For Each i As Object In pan.Controls
            If i.name = name Then
                Return i
            End If
        Next

    End Function

    ''' <summary>
    ''' Writes &lt;MacroX&gt;&lt;Macros Active="..."&gt;&lt;Macro filename WindowOriginX
    ''' WindowOriginY Index/&gt;...&lt;/Macros&gt;&lt;/MacroX&gt;, overwriting the file. Entries
    ''' appear in the order their tabs were closed.
    ''' </summary>
    Public Sub SaveOpenedFiles()
        Dim oDoc As New XmlDocument
        Dim xmldecl As XmlDeclaration
        xmldecl = oDoc.CreateXmlDeclaration("1.0", "UTF-8", Nothing)
        Dim ROOT As XmlElement = oDoc.CreateElement("MacroX")

        oDoc.InsertBefore(xmldecl, oDoc.DocumentElement)
        oDoc.AppendChild(ROOT)

        Dim mcro As XmlElement = oDoc.CreateElement("Macros")
        mcro.SetAttribute("Active", ActiveFileName)
        oDoc.DocumentElement.PrependChild(mcro)

        For Each SD As SessionDocument In OpenedFiles

            Dim mcx As XmlElement = oDoc.CreateElement("Macro")
            mcx.SetAttribute("filename", SD.FileName)
            mcx.SetAttribute("WindowOriginX", SD.WindowOriginX)
            mcx.SetAttribute("WindowOriginY", SD.WindowOriginY)
            mcx.SetAttribute("Index", SD.Index)

            mcro.AppendChild(mcx)
        Next

        oDoc.Save(SessionFile)
    End Sub




    ''' <summary>
    ''' Reads the layout written by SaveOpenedFiles. XNamespace.Get("") means the elements carry no
    ''' namespace. After the files are loaded, the tab whose full path equals the Active attribute
    ''' is opened again so it becomes the active tab. If none matches, the tab opened last stays
    ''' active.
    ''' </summary>
    Public Sub OpenSession()

        If File.Exists(SessionFile) Then

            Dim f As XDocument = XDocument.Load(SessionFile)
            Dim ns As XNamespace = XNamespace.Get("")
            Dim calRoot = "MacroX"
            Dim calMacros = "Macros"
            Dim calMacro = "Macro"
            Dim calHome As XName = ns.GetName(calRoot)
            Dim calentry As XName = ns.GetName(calMacros)
            Dim macro As XName = ns.GetName(calMacro)


            Dim i As Integer = 0
            Dim fname As String = ""
            For Each itm As XElement In f.Elements(calHome).Elements(calentry).Elements(macro)

                fname = itm.@filename
                If File.Exists(fname) Then

                    ' The first existing file goes into the tab NewFile created in frmMain_Load.
                    ' Each later file gets its own new tab. Missing files are skipped, and the
                    ' Index attribute is not read.
                    If i > 0 Then
                        NewFile()


                    End If
                    Dim SD As New SessionDocument
                    SD.WindowOriginX = itm.@WindowOriginX
                    SD.WindowOriginY = itm.@WindowOriginY
                    OpenMacroForm(fname, False, SD)
                    i += 1
                End If

            Next

            ' The attribute axis on the element sequence reads Active from the first Macros
            ' element.
            Dim ActiveFile As String = f.Elements(calHome).Elements(calentry).@Active

            Dim FEd As frmEditor
            For Each itm As DockControl In SandDockManager1.GetDockControls
                If itm.IsTabbedDocument Then
                    FEd = itm.Controls(0)
                    If FEd.myFullFileName = ActiveFile Then
                        itm.Open()
                    End If
                End If
            Next

        End If
    End Sub
    Private Sub TV2_AfterSelect(sender As System.Object, e As System.Windows.Forms.TreeViewEventArgs)

    End Sub


    Private Sub txtFunSearch_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ToolStripLabel7_Click(sender As System.Object, e As System.EventArgs)

    End Sub



    ''' <summary>
    ''' The recorder's ReturnAction is read before the form is disposed, and it is inserted only
    ''' when it holds more than whitespace.
    ''' </summary>
    Public Sub RecordMacro()

        Dim frmRec As New frmRecorder
        frmRec.ShowDialog()

        Dim rt As String = ""
        rt = frmRec.ReturnAction
        frmRec.Dispose()
        If rt.Trim() <> "" Then
            AddMyCode(rt)
        End If

    End Sub

    Private Sub DocumentContainer1_Click(sender As System.Object, e As System.EventArgs) Handles DocumentContainer1.Click

    End Sub

    Private Sub SpeichernUnterToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SpeichernUnterToolStripMenuItem.Click
        SaveMacroDialog(SandDockManager1.ActiveTabbedDocument)
    End Sub

    ''' <summary>
    ''' This is the demo check for saving an existing file, because SaveMacro checks the licence
    ''' only inside SaveMacroDialog. The Save menu item stays disabled until SaveMacro returns.
    ''' </summary>
    Public Sub SaveMacroNow()
        If lic.isFull Then
            SpeichernToolStripMenuItem.Enabled = False
            SaveMacro(SandDockManager1.ActiveTabbedDocument)
            SpeichernToolStripMenuItem.Enabled = True
        Else
            MsgBox("Saving files is not supported in the demo version.", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub SpeichernToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SpeichernToolStripMenuItem.Click
        SaveMacroNow()
    End Sub

    ''' <summary>
    ''' "dev" is relative and so depends on the current directory set in Load. Every working
    ''' subfolder and built exe is removed, while the DLLs that PrepareDLLs copied into dev stay.
    ''' Errors, such as a missing dev folder, are swallowed.
    ''' </summary>
    Public Sub CleanDevFolder()
        Try
            For Each Dir As String In System.IO.Directory.GetDirectories("dev")
                System.IO.Directory.Delete(Dir, True)
            Next
            For Each fi As String In System.IO.Directory.GetFiles("dev", "*.exe")
                System.IO.File.Delete(fi)
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Loads into the active tab; callers must create a tab with NewFile first if one is needed.
    ''' The tab's working folder is wiped and recreated hidden, and the archive is extracted with
    ''' the password SaveMacro0 uses. Subs are rebuilt from meta.dat, and the sub named main
    ''' (case-insensitive) becomes the current, shown sub. An archive without meta.dat is shown from
    ''' main.vb alone.
    ''' </summary>
    Public Sub OpenMacroForm(ByVal fName As String, Optional ByVal inNewTab As Boolean = False, Optional ByVal SD As SessionDocument = Nothing)
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.myCodes.Clear()


        Dim devPath As String = Application.StartupPath & "\dev\" & F.myCode & "\"
        If Directory.Exists(devPath) Then
            Directory.Delete(devPath, True)
        End If

        Dim di As IO.DirectoryInfo = IO.Directory.CreateDirectory(devPath)
        di.Attributes = FileAttributes.Directory Or FileAttributes.Hidden
        Dim z As New FastZip
        z.Password = "test"
        z.ExtractZip(fName, devPath, "")

        ' Each non-blank line must split into at least four fields, or sin(3) throws. For example,
        ' "onKey|sub|k|" gives four fields, the last one empty.
        If File.Exists(devPath & "meta.dat") Then
            Dim txtfile() As String = System.IO.File.ReadAllLines(devPath & "meta.dat")


            For Each ln As String In txtfile
                If ln <> "" Then
                    Dim sin() As String = Split(ln, "|")
                    Dim C As New CodeVault

                    With C
                        .Name = sin(0)
                        .Type = sin(1)
                        .Parameter = sin(2)
                        .ReturnType = sin(3)
                        ' The code file is found by the sub's name, so a meta.dat line without its
                        ' .vb file throws.
                        .Code = IO.File.ReadAllText(devPath & .Name & ".vb")

                    End With
                    F.myCodes.Add(C)
                    If C.Name.ToLower = "main" Then
                        F.myCurrentCode = C
                        F.SEdit.Text = C.Code
                    End If

                End If
            Next
        Else
            F.SEdit.LoadFile(devPath & "main.vb")
        End If

        LoadSubList()
        ' A session entry restores the scroll position saved by tClosing. Files opened by the user
        ' start at the top.
        If Not SD Is Nothing Then
            F.SEdit.Scrolling.WindowOriginX = SD.WindowOriginX
            F.SEdit.Scrolling.WindowOriginY = SD.WindowOriginY
        End If
        F.myFileName = IO.Path.GetFileName(fName)
        F.myFullFileName = fName

        F.isNewFile = False
        F.Changed = False
        SandDockManager1.ActiveTabbedDocument.Text = IO.Path.GetFileNameWithoutExtension(fName)

    End Sub

    ''' <summary>
    ''' With exactly two dock controls, the active tab is reused when it is a new file or its editor
    ''' is empty; otherwise NewFile runs first. This matters because OpenMacroForm overwrites
    ''' whichever tab is active.
    ''' </summary>
    Public Sub openMacroFile()

        Dim FName As New OpenFileDialog

        FName.Title = "Open macro"
        FName.Filter = "PelroRix Files (*." & mcxExtension & ")|*." & mcxExtension
        FName.DefaultExt = "*.m5"

        If FName.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

            If SandDockManager1.GetDockControls.Count = 2 Then
                If Not F.isNewFile And Not F.SEdit.Text = "" Then
                    NewFile()

                End If
            Else
                NewFile()
            End If

            OpenMacroForm(FName.FileName, False, Nothing)
        End If
    End Sub


    Private Sub OeffnenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OeffnenToolStripMenuItem.Click
        openMacroFile()
    End Sub

    Private Sub RecordToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RecordToolStripMenuItem.Click
        RecordMacro()


    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        SandDockManager1.ActiveTabbedDocument.Close()
    End Sub



    ''' <summary>
    ''' Unlike the Ctrl+Alt+F12 path, this attaches no CropEnd handler.
    ''' </summary>
    Private Sub ToolStripLabel5_Click(sender As System.Object, e As System.EventArgs)

        McxEditor.ScreenCropper(currentDevFolder)

    End Sub

    Private Sub InfoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        Dim FRM As New frmInfo
        FRM.ShowDialog()
    End Sub

    ''' <summary>
    ''' The res folder edited here is the one CreateEXE embeds and SaveMacro0 zips with the rest of
    ''' the working folder.
    ''' </summary>
    Private Sub ResourcesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ResourcesToolStripMenuItem.Click
        Dim FRM As New frmRes
        FRM.ResFolder = currentDevFolder & "\res"
        FRM.ShowDialog()
    End Sub

    Private Sub StopToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles StopToolStripMenuItem.Click
        StopMacro()
    End Sub

    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        StopMacro()
    End Sub

    Private Sub ToolStripButton5_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton5.Click
        RecordMacro()

    End Sub

    ''' <summary>
    ''' The edit menu handlers below all act on the active tab's SEdit.
    ''' </summary>
    Private Sub UndoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UndoToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

        F.SEdit.Source.Undo()
    End Sub

    Private Sub RedoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RedoToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

        F.SEdit.Source.Redo()
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.Selection.Cut()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.Selection.Copy()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.Selection.Paste()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.Selection.Delete()
    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.Selection.SelectAll()

    End Sub

    Private Sub FindToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FindToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.DisplaySearchDialog()
    End Sub

    Private Sub ReplaceToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReplaceToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.DisplayReplaceDialog()
    End Sub

    Private Sub GoToLineToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles GoToLineToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.DisplayGotoLineDialog()
    End Sub

    Private Sub EditorSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EditorSettingsToolStripMenuItem.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.SEdit.DisplayEditorSettingsDialog()
    End Sub

    Private Sub ToolStripLabel1_Click_1(sender As System.Object, e As System.EventArgs)

        macroxeditor.MCXeditor.mcxWebBrowser()
    End Sub

    Private Sub SubList_Click(sender As Object, e As System.EventArgs) Handles SubList.Click


    End Sub

    ''' <summary>
    ''' Switches the editor to the chosen sub and returns focus to the editor.
    ''' </summary>
    Private Sub SubList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SubList.SelectedIndexChanged
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.GotoSub(SubList.Text)
        F.SEdit.Focus()
    End Sub

    ''' <summary>
    ''' Keeps at least one tab open: when the last tab closes, a blank one is created. Errors are
    ''' swallowed.
    ''' </summary>
    Public Sub CheckLast()
        Try
            If SandDockManager1.ActiveTabbedDocument Is Nothing Then
                NewFile()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Lists the subs in myCodes order and selects the current one. With no active tab, the error
    ''' is swallowed.
    ''' </summary>
    Public Sub LoadSubList()

        Try
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
            SubList.Items.Clear()

            For Each c As CodeVault In F.myCodes
                SubList.Items.Add(c.Name)
            Next
            SubList.Text = F.myCurrentCode.Name
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' AddNewSub reports failure with False. On success, the editor switches to the new sub before
    ''' the list is refreshed.
    ''' </summary>
    Private Sub btnAddSub_Click(sender As System.Object, e As System.EventArgs) Handles btnAddSub.Click
        Dim FRM As New frmSub
        If FRM.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

            If F.AddNewSub(FRM.txtName.Text, FRM.cmbType.Text, FRM.txtParameter.Text, FRM.cmbReturnType.Text, "") Then

                F.GotoSub(FRM.txtName.Text)
                LoadSubList()

            Else
                MsgBox("Could not add add new sub / function.", vbCritical, "Error")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only main is protected here, compared case-insensitively.
    ''' </summary>
    Private Sub btnDeleteSub_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteSub.Click
        If SubList.Text.ToLower = "main" Then
            MsgBox("You can't delete the Main sub.", vbCritical, "Error")
            Exit Sub
        End If
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
        F.DeleteSub(SubList.Text)
        LoadSubList()

    End Sub


    Private Sub SandDockManager1_ActiveTabbedDocumentChanged(sender As Object, e As EventArgs) Handles SandDockManager1.ActiveTabbedDocumentChanged

        If Not isLoading Then
            LoadSubList()
            CheckLast()

            CheckCurrentRuning()
        End If
    End Sub

    ''' <summary>
    ''' nm is taken before the dialog opens, so the reserved check applies to the sub being edited,
    ''' not to the name typed in. For example, opening onKey is refused whatever is entered. The
    ''' empty entry also blocks an unnamed sub.
    ''' </summary>
    Private Sub ToolStripButton7_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton7.Click
        Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)

        Dim FRM As New frmSub
        FRM.Text = "Edit Sub / Function"

        FRM.txtName.Text = F.myCurrentCode.Name
        FRM.txtParameter.Text = F.myCurrentCode.Parameter
        FRM.cmbType.Text = F.myCurrentCode.Type
        FRM.cmbReturnType.Text = F.myCurrentCode.ReturnType
        Dim reservedNames() As String = {"main", "ontimer", "global", "onkey", ""}
        Dim nm As String = FRM.txtName.Text.Trim.ToLower
        If FRM.ShowDialog = Windows.Forms.DialogResult.OK Then

            If reservedNames.Contains(nm) Then
                MsgBox("The reserved Name '" & nm.ToUpper & "' can't be edited or removed.", vbCritical)

            Else
                With F.myCurrentCode
                    .Name = FRM.txtName.Text
                    .Parameter = FRM.txtParameter.Text
                    .Type = FRM.cmbType.Text
                    .ReturnType = FRM.cmbReturnType.Text
                End With
                LoadSubList()
                F.GotoSub(FRM.txtName.Text)
            End If

        End If

    End Sub

    Public Sub ToolStripEnable()
        For Each ts As ToolStripItem In ToolStrip1.Items
            ts.Enabled = True
        Next

        For Each ts As ToolStripMenuItem In MenuStrip1.Items
            ts.Enabled = True
        Next
        btnStop.Enabled = False

    End Sub

    ''' <summary>
    ''' btnStop is set after the loops, so it ends up enabled even if it is one of the items the
    ''' loop turned off. ToolStripEnable does the reverse.
    ''' </summary>
    Public Sub ToolStripDisable()
        For Each ts As ToolStripItem In ToolStrip1.Items
            ts.Enabled = False
        Next

        For Each ts As ToolStripMenuItem In MenuStrip1.Items
            ts.Enabled = False
        Next
        btnStop.Enabled = True
    End Sub
    ''' <summary>
    ''' Syncs the toolbar with the active tab's isRunning flag. ActiveTabbedDocumentChanged calls
    ''' this again on every tab switch.
    ''' </summary>
    Public Sub CheckCurrentRuning()
        Try
            If Not SandDockManager1.ActiveTabbedDocument.Controls.Count = 0 Then
                Dim F As frmEditor = SandDockManager1.ActiveTabbedDocument.Controls(0)
                If F.isRunning Then
                    ToolStripDisable()
                Else
                    ToolStripEnable()
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub TestToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)

        Dim F As frmUpdate
        F = New frmUpdate
        F.ShowDialog()


    End Sub

    Private Sub ToolStripButton4_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4.Click
        SaveMacroNow()
    End Sub

    ''' <summary>
    ''' Exporting to an exe is allowed only in the full version.
    ''' </summary>
    Private Sub EXEErsrellenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EXEErsrellenToolStripMenuItem.Click


        If lic.isFull Then
            SaveExeDialog(SandDockManager1.ActiveTabbedDocument)
        Else
            MsgBox("Exporting as EXE is not supported in the demo version.", MsgBoxStyle.Exclamation)
        End If

    End Sub


    Private Sub PelroRixOnlineToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PelroRixOnlineToolStripMenuItem.Click
        mcx5.MCX5.Run("http://www.macro-recorder.example", "", "", "", False)
    End Sub

    Private Sub WikiToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles WikiToolStripMenuItem.Click
        mcx5.MCX5.Run("http://www.macro-recorder.example/wiki", "", "", "", False)
    End Sub

    Private Sub SandDockManager1_DockControlClosing(sender As Object, e As DockControlClosingEventArgs) Handles SandDockManager1.DockControlClosing
    End Sub

    Private Sub lblMousePos_Click(sender As Object, e As System.EventArgs) Handles lblMousePos.Click

    End Sub


End Class
