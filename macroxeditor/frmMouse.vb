''' <summary>
''' Records cursor positions as click commands through MacroX hooks installed on Load. Each left,
''' middle or right button press adds ClickL, ClickM or ClickR with the cursor's X and Y, and Shift
''' adds myFunction at the cursor. With CheckBox1 clear the first entry ends the form; with it
''' checked, entries collect until Button1 calls ReadyClose, which joins them into ReturnValue.
''' FormClosed uninstalls both hooks.
''' </summary>
Public Class frmMouse

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Button1.Visible = True
        Else
            Button1.Visible = False
        End If
    End Sub
    Dim kHook As MacroX.KeyboardHook = New MacroX.KeyboardHook
    Dim mHook As MacroX.MouseHook = New MacroX.MouseHook
    Private Sub frmMouse_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        kHook.Uninstall()
        mHook.Uninstall()
    End Sub

    Public Sub kPressed(ByVal ky As MacroX.KeyboardHook.VKeys)
        If ky = MacroX.KeyboardHook.VKeys.SHIFT Or _
             ky = MacroX.KeyboardHook.VKeys.LSHIFT Or _
             ky = MacroX.KeyboardHook.VKeys.RSHIFT Then
            AddFunction(Me.myFunction)
        End If
    End Sub
    Dim Positionen As New Collection
    ''' <summary>
    ''' Command name added on Shift; callers may set it before showing the form.
    ''' </summary>
    Public myFunction As String = "ClickL"
    Sub AddFunction(ByVal mFun As String)
        ' Presses are skipped while the active window has this form's title, so clicks on its own
        ' controls are not recorded.
        If mcx5.MCX5.ActiveWindow = Me.Text Then Exit Sub
        ' E.g. a right press at 120,45 adds "ClickR(120,45)".
        Positionen.Add(mFun & "(" & _
                       System.Windows.Forms.Cursor.Position.X & "," & _
                       System.Windows.Forms.Cursor.Position.Y & ")")
        If CheckBox1.Checked = False Then
            ReadyClose()
        End If
    End Sub
    Sub ReadyClose()
        Dim ret As String = ""

        For Each a In Positionen
            ' Every entry, the last one included, ends with CRLF.
            ret = ret & a & vbCrLf

        Next
        ReturnValue = ret
        Me.Close()
    End Sub
    Public ReturnValue As String = ""
    Sub ClickL()
        AddFunction("ClickL")
    End Sub
    Sub ClickM()
        AddFunction("ClickM")
    End Sub
    Sub ClickR()
        AddFunction("ClickR")
    End Sub
    Private Sub frmMouse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        kHook.Install()
        mHook.Install()
        AddHandler mHook.LeftButtonDown, AddressOf ClickL
        AddHandler mHook.MiddleButtonDown, AddressOf ClickM
        AddHandler mHook.RightButtonDown, AddressOf ClickR
        AddHandler kHook.KeyDown, AddressOf kPressed

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ReadyClose()
    End Sub
End Class
