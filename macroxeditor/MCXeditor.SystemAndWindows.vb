' Builds single lines of macro script text for the editor, one function per command. Commands
' without parameters return their bare command name at once, while the rest fill a dialogWin with
' labelled inputs, show it modally, and on OK read each control back through GetControl by the
' same key used when adding it. The control text is spliced into a call or assignment. If the
' dialog ends with any result other than OK, the function reaches End Function without a Return
' and so yields Nothing. The service commands share GetServices and GetFunctionName: the combo
' lists display names, and the chosen one is mapped back to the service name that goes into the
' generated call. The window commands share WinString, which leaves out the argument entirely when
' no title was picked.
Imports WindowsInput
Imports WindowsInput.Native
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports MacroX.ScriptControl
Imports Newtonsoft.Json

Partial Public Class MCXeditor
    ''' <summary>
    ''' Offers one numeric field defaulting to 8 and places its text in the call without quotes, so
    ''' a length of 12 gives password = GeneratePassword(12).
    ''' </summary>
    Public Shared Function mcxGeneratePassword() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "GeneratePassword"
        dialog.SetTitle("Generate a string with random characters")
        dialog.SetOptional()
        dialog.AddNumber("len", "Length", 8, "characters")

        ' Only an OK result produces script text; cancelling or closing the dialog makes this
        ' function return Nothing.
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim len As String = GetControl(p, "len").text
            Dim script As String = ""
            script &= "password = GeneratePassword(" & len & ")"
            Return script
        End If
    End Function

    ''' <summary>
    ''' The message is always passed quoted as the first argument, and the title is added as a named
    ''' argument only when it is not empty. A message of Enter with no title gives password =
    ''' PasswordBox("Enter"), and adding the title Login gives password = PasswordBox("Enter",Title
    ''' := "Login").
    ''' </summary>
    Public Shared Function mcxPasswordBox() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "PasswordBox"
        dialog.SetTitle("Display a password box")

        dialog.AddTXT("msg", "Message", "Please enter the password")
        dialog.SetOptional()
        dialog.AddTXT("title", "Title", "")

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim script As String = ""
            Dim msg As String = GetControl(p, "msg").text
            Dim title As String = GetControl(p, "title").text
            ' The statement is built in pieces so that the closing parenthesis can come after the
            ' optional Title argument.
            script &= "password = PasswordBox(""" & msg & """"
            If title <> "" Then
                script &= ",Title := """ & title & """"
            End If
            script &= ")"

            Return script
        End If
    End Function

    ''' <summary>
    ''' Parameterless commands such as this one skip the dialog and return the command name as the
    ''' whole script line.
    ''' </summary>
    Public Shared Function mcxStandBy() As String
        Return "StandBy"
    End Function

    Public Shared Function mcxHibernate() As String
        Return "Hibernate"
    End Function

    Public Shared Function mcxShutDown() As String
        Return "ShutDown"
    End Function

    Public Shared Function mcxReboot() As String
        Return "Reboot"
    End Function

    Public Shared Function mcxLogOff() As String
        Return "LogOff"
    End Function

    Public Shared Function mcxLockWorkstation() As String
        Return "LockWorkstation"
    End Function

    Public Shared Function mcxClipboardWaitChange() As String
        Return "ClipboardWaitChange"
    End Function

    ''' <summary>
    ''' The typed text is placed between quotes as the single argument, so abc gives
    ''' ClipboardWait("abc").
    ''' </summary>
    Public Shared Function mcxClipboardWait() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ClipboardWait"
        dialog.SetTitle("Wait for a text value in the clipboard")

        dialog.AddTXT("value", "Text")

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim text As String = GetControl(p, "value").text
            Dim script As String = ""
            script &= "ClipboardWait(""" & text & """)"

            Return script
        End If
    End Function

    ''' <summary>
    ''' Produces an assignment rather than a call: the text abc gives Clip = "abc".
    ''' </summary>
    Public Shared Function mcxClip() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "Clip"
        dialog.SetTitle("Set a text to a clipboard")

        dialog.AddTXT("value", "Text")

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim text As String = GetControl(p, "value").text
            Dim script As String = ""
            script &= "Clip = """ & text & """"

            Return script
        End If
    End Function

    Public Shared Function mcxShowShutDownDialog() As String
        Return "ShowShutDownDialog"
    End Function

    ''' <summary>
    ''' Asks ServiceController for the services on this machine and keeps only their display names,
    ''' sorted with the default string comparison so the combo box lists them alphabetically.
    ''' </summary>
    Private Shared Function GetServices() As ArrayList
        Dim myServices As New ArrayList

        Dim scServices() As ServiceProcess.ServiceController
        scServices = ServiceProcess.ServiceController.GetServices
        For Each scTemp As ServiceProcess.ServiceController In scServices
            myServices.Add(scTemp.DisplayName)
        Next

        myServices.Sort()

        Return myServices
    End Function

    ''' <summary>
    ''' Maps a display name picked in a combo back to its service name by listing the services again
    ''' and filtering on DisplayName. Only the first match is used.
    ''' </summary>
    Private Shared Function GetFunctionName(ByVal desc As String) As String
        Dim scServices() As ServiceProcess.ServiceController
        scServices = ServiceProcess.ServiceController.GetServices
        Dim names As IEnumerable(Of String) = From sc As ServiceProcess.ServiceController In scServices Where sc.DisplayName = desc Select sc.ServiceName
        Return names(0)
    End Function

    ''' <summary>
    ''' The combo holds display names, but the generated call needs the service name. For a service
    ''' displayed as My Service with the name mysvc, the result is ServiceStart("mysvc") 'My
    ''' Service, with the display name appended after an apostrophe.
    ''' </summary>
    Public Shared Function mcxServiceStart() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ServiceStart"
        dialog.SetTitle("Start a service")

        dialog.AddCombo("service", "Service", GetServices())

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim service As String = GetControl(p, "service").text
            Dim script As String = ""
            ' GetFunctionName is called only after OK, so the lookup runs against the service list
            ' as it is at that moment, not when the combo was filled.
            script &= "ServiceStart(""" & GetFunctionName(service) & """) '" & service
            Return script
        End If
    End Function

    ''' <summary>
    ''' Follows the same path as mcxServiceStart, producing ServiceStop("name") followed by the
    ''' display name after an apostrophe.
    ''' </summary>
    Public Shared Function mcxServiceStop() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ServiceStop"
        dialog.SetTitle("Stop a service")

        dialog.AddCombo("service", "Service", GetServices())

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim service As String = GetControl(p, "service").text
            Dim script As String = ""
            script &= "ServiceStop(""" & GetFunctionName(service) & """) '" & service
            Return script
        End If
    End Function

    ''' <summary>
    ''' Needs no service lookup because the service does not exist yet. The exe path is the
    ''' positional argument, and the name and display name are always emitted as quoted named
    ''' arguments, even when they are empty.
    ''' </summary>
    Public Shared Function mcxServiceInstall() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ServiceInstall"
        dialog.SetTitle("Install a service")
        dialog.AddFileTXT("exe", "EXE-File", "", "EXE|*.exe")
        dialog.AddTXT("name", "Name")
        dialog.AddTXT("displayname", "Display name")

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim script As String = ""
            script &= "ServiceInstall(""" & GetControl(p, "exe").text & """,ServiceName := """ & GetControl(p, "name").text & """,DisplayName := """ & GetControl(p, "displayname").text & """)"
            Return script
        End If
    End Function

    ''' <summary>
    ''' Same lookup path as mcxServiceStart: the display name chosen in the combo becomes the
    ''' service name in ServiceUninstall("name").
    ''' </summary>
    Public Shared Function mcxServiceUninstall() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ServiceUninstall"
        dialog.SetTitle("Uninstall a service")

        dialog.AddCombo("service", "Service", GetServices())

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim service As String = GetControl(p, "service").text
            Dim script As String = ""
            script &= "ServiceUninstall(""" & GetFunctionName(service) & """) '" & service
            Return script
        End If
    End Function

    ''' <summary>
    ''' Assigns the result to isRunning. The service is resolved through GetFunctionName like the
    ''' other service commands.
    ''' </summary>
    Public Shared Function mcxServiceRunning() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ServiceRunning"
        dialog.SetTitle("Check if a service is running")

        dialog.AddCombo("service", "Service", GetServices())

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim service As String = GetControl(p, "service").text
            Dim script As String = ""
            script &= "isRunning = ServiceRunning(""" & GetFunctionName(service) & """) '" & service
            Return script
        End If
    End Function

    Public Shared Function mcxMonitorOn() As String
        Return "MonitorOn"
    End Function

    Public Shared Function mcxMonitorOff() As String
        Return "MonitorOff"
    End Function

    ''' <summary>
    ''' The unit combo defaults to index 1 (Seconds). The selected index picks both the unit and
    ''' whether the value is quoted.
    ''' </summary>
    Public Shared Function mcxWait() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "Wait"
        dialog.SetTitle("Stop a macro for a specific amount of time")

        dialog.AddTXT("value", "Value")

        Dim tList As New ArrayList
        tList.AddRange(New String() {"Milliseconds", "Seconds", "Minutes", "Hours", "Time"})
        dialog.AddCombo("time", "Zeit", tList, 1)

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim script As String = ""
            Dim partname As String = ""
            ' The index is read before the lookup and is used to index nameList, so every unit
            ' offered in the combo needs a matching entry there.
            Dim index As Integer = GetControl(p, "time").selectedindex
            Dim nameList As New ArrayList
            ' Kept parallel to tList: index 0 (Milliseconds) and 4 (Time) add no suffix, while the
            ' others add the unit name with a leading space.
            nameList.AddRange(New String() {"", " Seconds", " Minutes", " Hours", ""})
            partname = nameList.Item(index)
            ' Milliseconds emits a bare number, so 500 gives Wait(500). Every other unit emits a
            ' quoted string, so 5 with Minutes gives Wait("5 Minutes"), and Time quotes the value
            ' exactly as typed.
            If index = 0 Then
                script &= "Wait(" & GetControl(p, "value").text & "" & partname & ")"
            Else
                script &= "Wait(""" & GetControl(p, "value").text & "" & partname & """)"
            End If
            Return script
        End If
    End Function

    ''' <summary>
    ''' The wait is a numeric field defaulting to 60, placed unquoted, giving WaitIdle(60).
    ''' </summary>
    Public Shared Function mcxWaitIdle() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "WaitIdle"
        dialog.SetTitle("Waits until the computer is idle")

        dialog.AddNumber("value", "Wait", 60, "seconds")

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim text As String = GetControl(p, "value").text
            Dim script As String = ""
            script &= "WaitIdle(" & text & ")"

            Return script
        End If
    End Function

    Public Shared Function mcxWaitFromIdle() As String
        Return "WaitFromIdle"
    End Function

    ''' <summary>
    ''' Turns a window title into a script argument: an empty title becomes an empty string so the
    ''' call has no arguments, as in CloseWindow(), while Notepad becomes "Notepad" in quotes.
    ''' </summary>
    Private Shared Function WinString(ByVal str As String) As String
        If str = "" Then
            Return ""
        Else
            Return """" & str & """"
        End If
    End Function

    ''' <summary>
    ''' Each window command below shares this pattern: pick a title from AddWindowList, then emit
    ''' Name(WinString(title)), with an empty title giving an argument-less call.
    ''' </summary>
    Public Shared Function mcxWatchWindow() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "WatchWindow"
        dialog.SetTitle("Waits until a window disappears")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "WatchWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowWait() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "WaitWindow"
        dialog.SetTitle("Waits for a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "WaitWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowWaitActiveChange() As String
        Return "WaitWindowActiveChange"
    End Function

    Public Shared Function mcxWindowCenter() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "CenterWindow"
        dialog.SetTitle("Center a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "CenterWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowClose() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "CloseWindow"
        dialog.SetTitle("Close a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "CloseWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowActivate() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ActivateWindow"
        dialog.SetTitle("Bring a window to the foreground")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "ActivateWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    ''' <summary>
    ''' Unlike the plain window actions, this one assigns the result to HWND.
    ''' </summary>
    Public Shared Function mcxWindowFind() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "FindWindow"
        dialog.SetTitle("Find a window and return the Window ID")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "HWND = FindWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowMinimize() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "MinimizeWindow"
        dialog.SetTitle("Minimize a window to the task bar")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "MinimizeWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowMaximize() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "MaximizeWindow"
        dialog.SetTitle("Maximize a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "MaximizeWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowRestore() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "RestoreWindow"
        dialog.SetTitle("Restore a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "RestoreWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowHide() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "HideWindow"
        dialog.SetTitle("Hide a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "HideWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    Public Shared Function mcxWindowShow() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ShowWindow"
        dialog.SetTitle("Show a hidden window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "ShowWindow(" & WinString(title) & ")"
            Return script
        End If
    End Function

    ''' <summary>
    ''' Assigns the result to p.
    ''' </summary>
    Public Shared Function mcxWindowGetPosition() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "GetWindowPosition"
        dialog.SetTitle("Get the location of a window")
        dialog.AddWindowList("title", "Window title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            script &= "p = GetWindowPosition(" & WinString(title) & ")"
            Return script
        End If
    End Function

    ''' <summary>
    ''' The two coordinates are numeric fields placed unquoted after the optional title.
    ''' </summary>
    Public Shared Function mcxWindowSetPosition() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "SetWindowPosition"
        dialog.SetTitle("Change the location of a window")
        dialog.AddWindowList("title", "Window title")
        dialog.AddNumber("x", "X")
        dialog.AddNumber("y", "Y")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            ' The title check is needed because WinString returns an empty string for no title,
            ' and joining it directly would leave a leading comma. With the title App and X 10, Y
            ' 20 the result is SetWindowPosition("App",10,20); without a title it is
            ' SetWindowPosition(10,20).
            If title <> "" Then
                script &= "SetWindowPosition(" & WinString(title) & "," & GetControl(p, "x").text & "," & GetControl(p, "y").text & ")"
            Else
                script &= "SetWindowPosition(" & GetControl(p, "x").text & "," & GetControl(p, "y").text & ")"
            End If
            Return script
        End If
    End Function

    ''' <summary>
    ''' The checkbox starts checked, and only an unchecked box adds an argument.
    ''' </summary>
    Public Shared Function mcxWindowOnTop() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "WindowOnTop"
        dialog.SetTitle("Set a window to always-on-top")
        dialog.AddWindowList("title", "Window title")
        dialog.AddCheckbox("ontop", "Always on top", 1)
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim title As String = GetControl(p, "title").text
            Dim script As String = ""
            Dim mode As String = ""
            ' The four possible outputs are WindowOnTop("App"), WindowOnTop("App", onTop :=
            ' false), WindowOnTop(onTop := false) and WindowOnTop().
            If Not GetControl(p, "ontop").checked Then mode = "onTop := false"

            If title <> "" Then
                ' The separating comma is added only when a title precedes the mode, so a call
                ' without a title never starts with a comma.
                If mode <> "" Then mode = ", " & mode
                script &= "WindowOnTop(" & WinString(title) & mode & ")"
            Else
                script &= "WindowOnTop(" & mode & ")"
            End If
            Return script
        End If
    End Function

    ''' <summary>
    ''' The variable field defaults to title, and a blank or whitespace-only entry also falls back
    ''' to title, so the line always has a target, for example title = ActiveWindow().
    ''' </summary>
    Public Shared Function mcxActiveWindow() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "ActiveWindow"
        dialog.SetTitle("Get the title of the active window")
        dialog.AddTXT("var", "Variable", "title")
        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim refVariable As String = GetControl(p, "var").text
            If refVariable.Trim = "" Then
                refVariable = "title"
            End If
            Dim script As String = ""
            script &= refVariable & " = ActiveWindow()"
            Return script
        End If
    End Function

    ''' <summary>
    ''' Shows a variable field defaulting to size next to the window picker.
    ''' </summary>
    Public Shared Function mcxGetWindowSize() As String
        Dim dialog As New dialogWin
        dialog.myFunction = "GetWindowSize"
        dialog.SetTitle("Get the size of a window")
        dialog.AddTXT("var", "Variable", "size")
        dialog.AddWindowList("title", "Window title")

        If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim p As Panel = dialog.GetPanel()
            Dim refVariable As String = GetControl(p, "var").text
            Dim title As String = GetControl(p, "title").text
            If refVariable.Trim = "" Then
                refVariable = "title"
            End If
            Dim script As String = ""
            ' The target variable is written as size in every case, and the title goes through
            ' WinString, so no selection gives size = GetWindowSize().
            script &= "size = GetWindowSize(" & WinString(title) & ")"
            Return script
        End If
    End Function

End Class
