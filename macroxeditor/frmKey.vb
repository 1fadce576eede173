''' <summary>
''' Captures one key combination and returns it as a macro command string. Load installs a low-level
''' keyboard hook for all threads. The KeyDown handler keeps the modifier boxes in step with the
''' keys held. On the first key-up it sees, the hook callback stores that key's name and calls
''' CloseMe. CloseMe turns the key and the checked modifiers into ReturnValue and closes the form,
''' and FormClosed then removes the hook through the shared _hookID.
''' </summary>
Public Class frmKey
    <System.Runtime.InteropServices.DllImport("user32.dll", _
     CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Shared Function SetWindowsHookEx(ByVal idHook As Integer, _
          ByVal lpfn As LowLevelKeyboardProc, ByVal hMod As IntPtr, ByVal dwThreadId As UInteger) _
          As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll", _
         CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Shared Function UnhookWindowsHookEx(ByVal hhk As IntPtr) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll", _
         CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Shared Function CallNextHookEx(ByVal hhk As IntPtr, ByVal nCode As Integer, _
          ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("kernel32.dll", CharSet:=System.Runtime.InteropServices.CharSet.Auto, SetLastError:=True)> _
    Public Shared Function GetModuleHandle(ByVal lpModuleName As String) As IntPtr
    End Function

    Private Const WH_KEYBOARD_LL As Integer = 13
    Private Const WM_KEYDOWN As Integer = &H100
    ''' <summary>
    ''' Only key-up messages end the capture, so modifiers pressed before the main key have already
    ''' been marked by KeyDown.
    ''' </summary>
    Private Const WM_KEYUP As Integer = &H101
    ''' <summary>
    ''' Kept in a field so the delegate stays reachable while the hook is active, because native
    ''' code holds only a function pointer to it.
    ''' </summary>
    Private _proc As LowLevelKeyboardProc = AddressOf HookCallback
    ''' <summary>
    ''' Handle from SetHook, passed on to CallNextHookEx and released in FormClosed.
    ''' </summary>
    Private Shared _hookID As IntPtr = IntPtr.Zero

    Private Shared Function SetHook(ByVal proc As LowLevelKeyboardProc) As IntPtr
        Dim temp As System.Diagnostics.ProcessModule
        Dim curProcess As System.Diagnostics.Process
        curProcess = System.Diagnostics.Process.GetCurrentProcess()
        temp = curProcess.MainModule
        ' Thread id 0 makes the hook global across the desktop, with the main module of the
        ' current process given as hMod; on failure SetWindowsHookEx returns IntPtr.Zero.
        Return SetWindowsHookEx(WH_KEYBOARD_LL, proc, GetModuleHandle(temp.ModuleName), 0)
    End Function

    Public Delegate Function LowLevelKeyboardProc(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Function HookCallback(ByVal nCode As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        ' A negative nCode must be passed straight on. lParam points to a KBDLLHOOKSTRUCT whose
        ' first field is the virtual-key code, which ReadInt32 reads.
        If nCode >= 0 And wParam = WM_KEYUP Then

            Dim vkCode As Integer = System.Runtime.InteropServices.Marshal.ReadInt32(lParam)
            ' Name comes from the WindowsInput VirtualKeyCode enum, e.g. the A key gives "VK_A"; a
            ' code with no enum member gives its number as text.
            PressedKey = CType(vkCode, WindowsInput.Native.VirtualKeyCode).ToString()
            CloseMe()
        End If
        ' Runs for every event, so other hooks and the focused window still receive the key.
        Return CallNextHookEx(_hookID, nCode, wParam, lParam)
    End Function
    Dim PressedKey As String = ""
    Public Sub CloseMe()
        ' Letter and digit keys are named like "VK_A" or "VK_5", and dropping the prefix leaves
        ' "A" or "5"; longer names stay unchanged.
        If PressedKey.StartsWith("VK_") And PressedKey.Length = 4 Then
            PressedKey = PressedKey.Replace("VK_", "")
        End If
        Dim bx As String = ""
        Dim ct As String = ""
        Dim success As Boolean = False
        ' Opening tags go in the fixed order Ctrl, Alt, Shift, Win, and the closing tags below
        ' reverse that order.
        If chkStrg.Checked Then bx &= "<CTRL>"
        If chkAlt.Checked Then bx &= "<ALT>"
        If chkShift.Checked Then bx &= "<SHIFT>"
        If chkWin.Checked Then bx &= "<WIN>"

        If PressedKey <> "" Then
            If bx <> "" Then
                ' Each tag is 5 to 7 characters and any two add up to at least 10, so under 8
                ' means exactly one modifier. Ctrl+C then gives Ctrl("C"), while Ctrl+Alt+A falls
                ' to the Else and gives KeyX("<CTRL><ALT><A></A></ALT></CTRL>").
                If bx.Length < 8 Then
                    If chkStrg.Checked Then
                        ct = "Ctrl"
                    End If
                    If chkAlt.Checked Then
                        ct = "Alt"
                    End If
                    If chkShift.Checked Then
                        ct = "Shift"
                    End If
                    If chkWin.Checked Then
                        ct = "Win"
                    End If
                    bx = PressedKey
                    success = True
                Else
                    bx &= "<" & PressedKey & ">"
                    bx &= "</" & PressedKey & ">"
                    ct = "KeyX"
                End If
            Else
                ' With no modifier, the A key gives Key("A").
                ct = "Key"
                bx = PressedKey
            End If
        End If
        ' Closing tags are skipped only in the single-modifier form, which has no tags; with no
        ' key recorded, the result keeps just the modifier tags and an empty command name.
        If Not success Then
            If chkWin.Checked Then
                bx &= "</WIN>"
            End If

            If chkShift.Checked Then
                bx &= "</SHIFT>"
            End If
            If chkAlt.Checked Then
                bx &= "</ALT>"
            End If
            If chkStrg.Checked Then
                bx &= "</CTRL>"
            End If
        End If

        ' Builds name("text"), e.g. Shift("TAB").
        Me.ReturnValue = ct & "(""" & bx & """)"
        Me.Close()
    End Sub
    Public ReturnValue As String = ""
    Private Sub frmKey_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Removes the hook so key events after closing no longer reach HookCallback.
        UnhookWindowsHookEx(_hookID)
    End Sub

    Private Sub frmKey_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see keys first. The Ctrl, Alt and Shift boxes are reset on each
    ''' key-down so they always show the modifiers held right now. The Win box stays set once its
    ''' key went down: KeyEventArgs has no Win flag, and the first key-up ends the dialog.
    ''' </summary>
    Private Sub frmKey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim t As String = ""

        chkShift.Checked = False
        chkStrg.Checked = False
        chkAlt.Checked = False
        If e.Control Then
            chkStrg.Checked = True
        End If
        If e.Alt Then
            chkAlt.Checked = True
        End If
        If e.Shift Then
            chkShift.Checked = True
        End If
        ' Puts the name of the key just pressed in the title bar; t is empty, so the name follows
        ' a space.
        Dim val As Integer = e.KeyCode
        Dim z As String = [Enum].GetName(GetType(WindowsInput.Native.VirtualKeyCode), val)
        If z = "LWIN" Or z = "RWIN" Then chkWin.Checked = True
        Me.Text = t & " " & z
    End Sub

    Private Sub frmKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub frmKey_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Installs the hook when the form loads and keeps its handle in the shared _hookID for
        ' HookCallback and FormClosed.
        _hookID = SetHook(_proc)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub
End Class
