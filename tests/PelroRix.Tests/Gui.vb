Imports System.IO
Imports System.Reflection
Imports TD.SandDock

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms in this process: the modal dialogs they open are answered by
''' responders that a WinForms timer runs inside the dialogs' own message loops.
''' </summary>
Module Gui
    <ThreadStatic> Private Responders As List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    <ThreadStatic> Private Pump As Timer
    ''' <summary>The texts of the message boxes the responders closed.</summary>
    <ThreadStatic> Public Messages As List(Of String)

    Private Sub EnsurePump()
        If Pump IsNot Nothing Then Exit Sub
        Responders = New List(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
        Messages = New List(Of String)
        Pump = New Timer With {.Interval = 50}
        AddHandler Pump.Tick, AddressOf Answer
        Pump.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the newest form is answered: a dialog under another one waits until that one closes.
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).Reverse.Take(1)
            ' The action runs from the dialog's message loop, not inside this tick: it may open a
            ' dialog of its own, whose loop the timer must tick in again.
            Dim i As Integer = Responders.FindIndex(Function(x) x.Key(f))
            If i < 0 Then Exit For
            Dim act As Action(Of Form) = Responders(i).Value
            Dim target As Form = f
            Responders.RemoveAt(i)
            f.BeginInvoke(New MethodInvoker(Sub()
                                                Try
                                                    act(target)
                                                Catch ex As Exception
                                                    Messages.Add(ex.ToString)
                                                End Try
                                            End Sub))
        Next
    End Sub

    ''' <summary>The next form of type T that shows is handed to act.</summary>
    Public Sub Respond(Of T As Form)(ByVal act As Action(Of T))
        EnsurePump()
        Responders.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(Function(f) TypeOf f Is T, Sub(f) act(DirectCast(f, T))))
    End Sub

    ''' <summary>The next message box is closed and its text kept in Messages.</summary>
    Public Sub CloseMessageBox()
        EnsurePump()
        Responders.Add(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(
            Function(f) f.GetType.Name = "MessageBoxForm",
            Sub(f)
                Messages.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.Close()
            End Sub))
    End Sub

    ''' <summary>Fills a generated dialog's fields by name and presses OK.</summary>
    Public Sub FillDialog(ByVal values As Dictionary(Of String, String))
        Respond(Of macroxeditor.dialogWin)(Sub(d)
                                               For Each kv In values
                                                   d.pan.Controls(kv.Key).Text = kv.Value
                                               Next
                                               d.Button1.PerformClick()
                                           End Sub)
    End Sub

    Public Sub Pause(Optional ByVal ms As Integer = 300)
        Dim until As Date = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Under the test host, Application.StartupPath is the host's folder: the files the program
    ''' expects beside itself (the runtime the macros reference) are put there.
    ''' </summary>
    Public Sub InstallRuntime()
        For Each f As String In {"mcx5.dll", "WindowsInput.dll"}
            Dim dest As String = Path.Combine(Application.StartupPath, f)
            If Not File.Exists(dest) Then File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), dest)
        Next
    End Sub

    ''' <summary>Starts the main form as the program does, going on in demo mode at the licence dialog.</summary>
    Public Function StartMain(Optional ByVal sessionFile As String = Nothing) As PelroRix.frmMain
        InstallRuntime()
        Respond(Of PelroRix.frmLic)(Sub(l) l.btnDemo.PerformClick())
        Dim m As New PelroRix.frmMain
        m.SessionFile = If(sessionFile, Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString & ".xml"))
        m.Show()
        Pause()
        Return m
    End Function

    Public Function Manager(ByVal m As PelroRix.frmMain) As SandDockManager
        Return DirectCast(GetType(PelroRix.frmMain).GetProperty("SandDockManager1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m), SandDockManager)
    End Function

    Public Function ActiveEditor(ByVal m As PelroRix.frmMain) As PelroRix.frmEditor
        Return DirectCast(Manager(m).ActiveTabbedDocument.Controls(0), PelroRix.frmEditor)
    End Function

    ''' <summary>Closes the main form, answering No for every changed tab.</summary>
    Public Sub Quit(ByVal m As PelroRix.frmMain)
        For i As Integer = 1 To 10
            Respond(Of PelroRix.frmMsgBox)(Sub(b) b.btnNo.PerformClick())
        Next
        m.Close()
        Pause(100)
        Responders.Clear()
        Messages.Clear()
    End Sub

    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Function XKeysymToKeycode Lib "libX11.so.6" (ByVal display As IntPtr, ByVal keysym As IntPtr) As Byte
    Private Declare Function XTestFakeKeyEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal keycode As UInteger, ByVal isPress As Boolean, ByVal delay As IntPtr) As Integer
    Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal display As IntPtr, ByVal button As UInteger, ByVal isPress As Boolean, ByVal delay As IntPtr) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    ''' <summary>Presses and releases a key on the X display, as the keyboard does.</summary>
    Public Sub PressOnDisplay(ByVal keysym As Integer)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim code As Byte = XKeysymToKeycode(display, New IntPtr(keysym))
        XTestFakeKeyEvent(display, code, True, IntPtr.Zero)
        XTestFakeKeyEvent(display, code, False, IntPtr.Zero)
        XCloseDisplay(display)
    End Sub

    ''' <summary>Presses or releases a mouse button (1 left, 2 middle, 3 right) on the X display, where the pointer is.</summary>
    Public Sub ButtonOnDisplay(ByVal button As Integer, ByVal press As Boolean)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        XTestFakeButtonEvent(display, CUInt(button), press, IntPtr.Zero)
        XCloseDisplay(display)
    End Sub
End Module
