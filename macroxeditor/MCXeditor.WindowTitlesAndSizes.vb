' Builds one macro script line for a window command by showing a dialogWin form, reading the
' entered values back from its panel by control name, and joining them into a call string. Each
' shared function follows the same order: set myFunction and the title, add the fields, show the
' dialog, then on OK read the fields through GetControl and wrap any window title through
' WinString. If the dialog is not confirmed, no Return runs, so the String function yields
' Nothing. The instance fields and the constructor are used apart from these shared builders.
Imports System.Windows.Forms

Partial Public Class MCXeditor

    Private Functions As New Collection
    Private Folders As New Collection

    Private M As New mcx5.MCX5

    Private CapturedFileName As String = ""

    Private _cropperForms As New List(Of frmCropper)

    Public Sub New(ByVal lng As String)
        ' The language named by lng is loaded from the project resources into M when the editor is
        ' created.
        M.LoadLanguage(My.Resources.ResourceManager, lng)
    End Sub

    Public Function getInfo() As String
        Return "PelroRix Editor Class"
    End Function


    'Returns the part from SetWindowSize
    Public Shared Function mcxSetWindowSize() As String
        Dim db As New dialogWin
        Dim code As String
        db.myFunction = "SetWindowSize"

        db.SetTitle("Change the size of a window")
        ' The first argument of each Add call is the control name that GetControl looks up after
        ' OK, so "title", "x" and "y" must match the reads below.
        db.AddWindowList("title", "Window title", "")
        db.AddNumber("x", "Width", "", "px")
        db.AddNumber("y", "Height", "", "px")


        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim x, y, info As String
            ' Width and height go into the result as typed, unquoted, while only the title passes
            ' through WinString.
            x = GetControl(p, "x").text
            y = GetControl(p, "y").text
            info = GetControl(p, "title").text
            code = ""

            ' A non-empty title gives the three-argument form; with the title left empty and width
            ' 800, height 600, the result is SetWindowSize(800,600).
            If (info <> "") Then
                code = code & "SetWindowSize(" & WinString(info) & "," & x & "," & y & ")"
            Else
                code = code & "SetWindowSize(" & x & "," & y & ")"
            End If

            Return code

        End If

    End Function

    'Returns the part from GetWindowTitle
    Public Shared Function mcxGetWindowTitle() As String
        Dim db As New dialogWin
        Dim code As String
        db.myFunction = "GetWindowTitle"

        db.SetTitle("Get the title of a window")
        db.AddTXT("var", "Variable", "title")
        db.AddWindowList("title", "Partial title", "")


        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim var, info As String
            var = GetControl(p, "var").text
            info = GetControl(p, "title").text
            If (var.Trim = "") Then var = "title"
            code = ""
            ' The partial title goes through WinString even when it is empty, so this call always
            ' carries exactly one argument.
            code = code & "WindowTitle = GetWindowTitle(" & WinString(info) & ")"

            Return code
        End If

    End Function

    'Returns the part from SetWindowTitle
    Public Shared Function mcxSetWindowTitle() As String
        Dim db As New dialogWin
        Dim code As String

        db.myFunction = "SetWindowTitle"

        db.SetTitle("Rename a Window")
        db.AddWindowList("title", "Old window title", "")
        db.AddTXT("title2", "New window title", "")

        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim info, info2 As String

            ' The new title is always included, while the old title decides which form is
            ' produced.
            info2 = GetControl(p, "title2").text
            info = GetControl(p, "title").text
            code = ""
            ' With an old title the call gets two quoted arguments, old then new; with none it
            ' gets only the new title, for example SetWindowTitle(WinString(new)).
            If (info <> "") Then
                code = code & "SetWindowTitle(" & WinString(info) & "," & WinString(info2) & ")"
            Else
                code = code & "SetWindowTitle(" & WinString(info2) & ")"
            End If

            Return code
        End If

    End Function

    'Retuns the part from CloseAllWindows
    Public Shared Function mcxCloseAllWindows() As String
        Dim db As New dialogWin
        Dim code As String

        db.myFunction = "CloseAllWindows"

        db.SetTitle("Close all windows with the same title")
        db.AddWindowList("title", "Window titel", "")
        db.SetOptional()
        db.AddTXT("except", "Exception", "")

        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim info, info2 As String

            info2 = GetControl(p, "except").text
            info = GetControl(p, "title").text
            code = ""
            ' The title is always written, even when empty, and the call is left open so the
            ' optional exception can be appended before the closing parenthesis.
            code = code & "CloseAllWindows(" & WinString(info)
            ' The exception is added after ", " only when something was typed, so a blank
            ' exception gives CloseAllWindows(WinString(title)) with one argument.
            If (info2 <> "") Then
                code = code & ", " & WinString(info2)
            End If
            code = code & ")"

            Return code
        End If

    End Function


    'Returns the part from MaximizeAllWindows
    Public Shared Function mcxMaximizeAllWindows() As String
        Dim db As New dialogWin
        Dim code As String

        db.myFunction = "MaximizeAllWindows"
        db.SetTitle("Maximize all windows with the same title")
        db.AddWindowList("title", "Window title", "")
        db.SetOptional()
        db.AddTXT("except", "Exception", "")

        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim info, info2 As String

            info2 = GetControl(p, "except").text
            info = GetControl(p, "title").text
            code = ""
            ' This builds the same one-or-two-argument shape as CloseAllWindows: the quoted title,
            ' then the quoted exception only if it is non-empty.
            code = code & "MaximizeAllWindows(" & WinString(info)
            If (info2 <> "") Then
                code = code & ", " & WinString(info2)
            End If

            code = code & ")"
            Return code

        End If

    End Function

    'Returns the part from MinimizeAllWindows
    Public Shared Function mcxMinimizeAllWindows() As String
        Dim db As New dialogWin
        Dim code As String

        db.myFunction = "MinimizeAllWindows"
        db.SetTitle("Minimize all windows with the same title")
        db.AddWindowList("title", "Windows title", "")
        db.SetOptional()
        db.AddTXT("except", "Exception", "")

        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim info, info2 As String

            info2 = GetControl(p, "except").text
            info = GetControl(p, "title").text
            code = ""
            ' The title is always written, and the exception is appended only when given, so a
            ' blank exception yields a single-argument MinimizeAllWindows call.
            code = code & "MinimizeAllWindows(" & WinString(info)
            If (info2 <> "") Then
                code = code & ", " & WinString(info2)
            End If

            code = code & ")"
            Return code
        End If

    End Function


    'Returns the part from RestoreAllWindows
    Public Shared Function mcxRestoreAllWindows() As String
        Dim db As New dialogWin
        Dim code As String

        db.myFunction = "RestoreAllWindows"
        db.SetTitle("Restore all windows with the same title")
        db.AddWindowList("title", "Window title", "")
        db.SetOptional()
        db.AddTXT("except", "Exception", "")

        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim info, info2 As String

            info2 = GetControl(p, "except").text
            info = GetControl(p, "title").text
            code = ""
            ' The title is always present, and the quoted exception follows only when non-empty,
            ' before the parenthesis is closed below.
            code = code & "RestoreAllWindows(" & WinString(info)
            If (info2 <> "") Then
                code = code & ", " & WinString(info2)
            End If

            code = code & ")"
            Return code
        End If

    End Function

    'Returns the part from FlashWindow
    Public Shared Function mcxFlashWindow() As String
        Dim db As New dialogWin
        Dim code As String

        db.myFunction = "FlashWindow"

        db.SetTitle("Let a window blink")
        db.AddWindowList("title", "Window title", "")
        db.SetOptional()
        db.AddNumber("num", "Amount", "", "")


        If (db.ShowDialog() = DialogResult.OK) Then
            Dim p As Panel = db.GetPanel()
            Dim x, info As String
            ' The amount is read from the control named "num", matching the AddNumber call above.
            x = GetControl(p, "num").text
            info = GetControl(p, "title").text

            code = ""
            ' The title is written quoted even when empty, keeping it as the first argument.
            code = code & "FlashWindow(" & WinString(info)

            ' The amount is appended unquoted only when entered; for example, a title with amount
            ' 5 gives FlashWindow(WinString(title), 5), and a blank amount gives
            ' FlashWindow(WinString(title)).
            If (x <> "") Then
                code = code & ", " & x
            End If

            code = code & ")"

            Return code
        End If

    End Function

End Class
