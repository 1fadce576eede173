' Builds single lines of macro script source for FTP, HTTP, proxy, ping, mail, printer, hashing
' and Base64 commands, and returns each line as a string. Most functions follow one pattern. They
' create a dialogWin, set myFunction and a title, add input fields, show it modally, and on OK
' read each field back from the panel by the key it was added under. The values are spliced into
' the call text as typed. When the dialog is not confirmed, the result variable was never
' assigned, so the caller gets Nothing. A few commands take no input and return a fixed string at
' once. Two private printer helpers walk the installed printers in the same order, so a combo can
' open with the default printer already selected.
Imports mcx5

Partial Public Class MCXeditor
    ''' <summary>
    ''' Offers the two transfer modes in a combo and emits FtpTransferMode with the chosen text
    ''' quoted; picking ASCII, for example, yields FtpTransferMode("ASCII").
    ''' </summary>
    Public Shared Function mcxFTPTransferMode() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "FtpTransferMode"
        dwin.SetTitle("Change the file transfer mode")
        Dim liste As New ArrayList
        ' The order of this list matters, because the AddCombo call below preselects index 0,
        ' which is Binary.
        liste.AddRange({
                        "Binary",
                        "ASCII"
                       })
        dwin.AddCombo("mode", "Mode", liste, 0, False)


        If dwin.ShowDialog = DialogResult.OK Then

            Dim mode As String
            Dim panel As Panel = dwin.GetPanel
            ' The combo's Text is the item string itself, so the emitted argument is exactly
            ' "Binary" or "ASCII".
            mode = GetControl(panel, "mode").Text
            toret = ""
            toret &= "FtpTransferMode(""" & mode & """)"
            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' Needs no input, so there is no dialog; it returns the fixed call at once, like the ASCII
    ''' variant that follows.
    ''' </summary>
    Public Shared Function mcxFtpTransferModeBinary() As String
        Dim toret As String
        toret = ""
        toret &= "FtpTransferModeBinary()"
        Return toret
    End Function

    Public Shared Function mcxFtpTransferModeASCII() As String
        Dim toret As String
        toret = ""
        toret &= "FtpTransferModeASCII()"
        Return toret
    End Function

    ''' <summary>
    ''' Wraps the value in MsgBox, so running the generated line shows the result to the user.
    ''' </summary>
    Public Shared Function mcxFTPBannerMessage() As String
        Dim toret As String
        toret = ""
        toret &= "MsgBox(FtpBannerMessage)"
        Return toret
    End Function

    ''' <summary>
    ''' Same shape as the banner command: the generated script displays FtpRawDir in a message box.
    ''' </summary>
    Public Shared Function mcxFTPRawDir() As String
        Dim toret As String
        toret = ""
        toret &= "MsgBox(FtpRawDir)"
        Return toret
    End Function

    ''' <summary>
    ''' The directory decides between two call forms. Entering pub gives DirectoryList =
    ''' FtpDir("pub"), while an empty field gives DirectoryList = FtpDir() with no argument. In both
    ''' cases the result lands in DirectoryList.
    ''' </summary>
    Public Shared Function mcxFTPdir() As String
        Dim dwin As New dialogWin

        dwin.myFunction = "FtpDir"
        dwin.SetTitle("Returns the file and directory list on the FTP server")

        ' The field added after SetOptional is the one the code below allows to be empty; the
        ' empty case is handled by the If further down.
        dwin.SetOptional()
        dwin.AddTXT("value", "Directory", "")
        If dwin.ShowDialog = DialogResult.OK Then

            Dim panel As Panel = dwin.GetPanel()

            Dim dir As String = GetControl(panel, "value").Text
            Dim toret As String
            toret = ""

            If dir <> "" Then
                toret &= "DirectoryList = FtpDir(""" & dir & """)"
            Else
                toret &= "DirectoryList = FtpDir()"
            End If

            Return toret
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Same two-form logic as mcxFTPdir, for FtpDirDirectories; the generated line also assigns
    ''' DirectoryList, so running one of these commands after another overwrites the earlier list.
    ''' </summary>
    Public Shared Function mcxFTPdirDirectories() As String
        Dim dwin As New dialogWin

        dwin.myFunction = "FtpDirDirectories"
        dwin.SetTitle("Returns the directory list on the FTP server")
        dwin.SetOptional()
        dwin.AddTXT("value", "Directory", "")
        If dwin.ShowDialog = DialogResult.OK Then

            Dim panel As Panel = dwin.GetPanel()

            Dim dir As String = GetControl(panel, "value").Text
            Dim toret As String
            toret = ""

            If dir <> "" Then
                toret &= "DirectoryList = FtpDirDirectories(""" & dir & """)"
            Else
                toret &= "DirectoryList = FtpDirDirectories()"
            End If

            Return toret
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Third variant of the listing pattern, for FtpDirFiles. An empty directory drops the argument
    ''' entirely rather than passing an empty string.
    ''' </summary>
    Public Shared Function mcxFTPdirFiles() As String
        Dim dwin As New dialogWin

        dwin.myFunction = "FtpDirFiles"
        dwin.SetTitle("Returns the file list on the FTP server")
        dwin.SetOptional()
        dwin.AddTXT("value", "Directory", "")
        If dwin.ShowDialog = DialogResult.OK Then

            Dim panel As Panel = dwin.GetPanel()

            Dim dir As String = GetControl(panel, "value").Text
            Dim toret As String
            toret = ""

            If dir <> "" Then
                toret &= "DirectoryList = FtpDirFiles(""" & dir & """)"
            Else
                toret &= "DirectoryList = FtpDirFiles()"
            End If

            Return toret

        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The local file is required and the remote name is optional. For example, C:\a.txt with no
    ''' Save as value gives FtpUploadFile("C:\a.txt"), and adding b.txt gives
    ''' FtpUploadFile("C:\a.txt", "b.txt").
    ''' </summary>
    Public Shared Function mcxFTPuploadfile() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "FtpUploadFile"
        dwin.SetTitle("Upload a file to the FTP server")
        dwin.AddFileTXT("value", "File", "", "")
        dwin.SetOptional()
        dwin.AddTXT("saveas", "Save as", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim value, saveas As String

            Dim panel As Panel = dwin.GetPanel()
            value = GetControl(panel, "value").Text
            saveas = GetControl(panel, "saveas").Text
            toret = ""
            ' The closing parenthesis is appended only after the optional second argument, so the
            ' steps must stay in this order.
            toret &= "FtpUploadFile(""" & value & """"
            If saveas <> "" Then
                toret &= ", """ & saveas & """"
            End If

            toret &= ")"
            Return toret

        End If
        Return toret
    End Function

    ''' <summary>
    ''' Both fields are required and both are passed positionally: the remote file first, then the
    ''' local save path. The result has no space after the comma, as in
    ''' FtpDownloadFile("r.txt","C:\r.txt").
    ''' </summary>
    Public Shared Function mcxFTPdownloadFile() As String
        Dim toret As String
        Dim dwin As New dialogWin

        dwin.myFunction = "FtpDownloadFile"
        dwin.SetTitle("Download a file from the FTP server")
        dwin.AddTXT("value", "FTP-File", "")
        ' A save-file field, so the second argument is a local path chosen for writing.
        dwin.AddFileSaveTXT("value2", "Save as", "", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim value, value2 As String
            Dim panel As Panel = dwin.GetPanel()
            value = GetControl(panel, "value").Text
            value2 = GetControl(panel, "value2").Text
            toret = ""

            toret &= "FtpDownloadFile(""" & value & """,""" & value2 & """)"
            Return toret

        End If
        Return toret
    End Function

    ''' <summary>
    ''' Unlike the upload variant, this one uses named arguments, which are appended only when set.
    ''' For example, pattern *.txt, folder D:\in and Recursive checked give
    ''' FtpDownloadFiles("*.txt", TargetDirectory := "D:\in", Recursive := True).
    ''' </summary>
    Public Shared Function mcxFTPdownloadFiles() As String
        Dim toret As String
        Dim dwin As New dialogWin

        dwin.myFunction = "FtpDownloadFiles"
        dwin.SetTitle("Download multiple files from the FTP server")
        dwin.AddTXT("value", "Pattern", "")
        dwin.SetOptional()
        dwin.AddFolderTXT("savein", "Save in", "")
        dwin.AddCheckbox("recursive", "Recursive", 0, False)

        If dwin.ShowDialog = DialogResult.OK Then

            Dim value, value2 As String
            Dim recursive As Boolean
            Dim panel As Panel = dwin.GetPanel()
            value = GetControl(panel, "value").Text
            value2 = GetControl(panel, "savein").Text
            ' The checkbox state is read as a Boolean, and it only adds text when it is True;
            ' False leaves the default to the called function.
            recursive = GetControl(panel, "recursive").checked
            toret = ""

            toret &= "FtpDownloadFiles(""" & value & """"
            If value2 <> "" Then
                toret &= ", TargetDirectory := """ & value2 & """"
            End If
            ' Naming the argument keeps it valid whether or not TargetDirectory was added before
            ' it.
            If recursive Then toret &= ", Recursive := True"
            toret &= ")"
            Return toret

        End If
        Return toret
    End Function

    ''' <summary>
    ''' Wraps the existence check in MsgBox, so running the generated line shows the result rather
    ''' than storing it.
    ''' </summary>
    Public Shared Function mcxFTPfileExists() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "FtpFileExists"
        dwin.SetTitle("Check if a file on the FTP server exists")
        dwin.AddTXT("value", "File", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim val As String
            Dim panel As Panel = dwin.GetPanel()
            val = GetControl(panel, "value").Text
            toret = ""
            toret &= "MsgBox(FtpFileExists(""" & val & """))"

            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' The directory name is required; the result is a plain statement FtpMkDir("name") with no
    ''' assignment.
    ''' </summary>
    Public Shared Function mcxFTPMkDir() As String
        Dim dwin As New dialogWin
        dwin.myFunction = "FtpMkDir"
        dwin.SetTitle("Create a new directory on the FTP server")
        dwin.AddTXT("value", "Directory", "")
        If dwin.ShowDialog = DialogResult.OK Then

            Dim val As String
            Dim panel As Panel = dwin.GetPanel()
            val = GetControl(panel, "value").Text
            Dim toret As String
            toret = ""
            toret &= "FtpMkDir(""" & val & """)"
            Return toret
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' No dialog; the fixed string shows FtpGetSystem in a message box.
    ''' </summary>
    Public Shared Function mcxFTPGetSystem() As String
        Dim toret As String
        toret = "MsgBox(FtpGetSystem)"

        Return toret
    End Function

    ''' <summary>
    ''' There is only a source pattern and an optional recursive flag; no target folder is offered
    ''' here. With *.log and Recursive checked the result is FtpUploadFiles("*.log", Recursive :=
    ''' True).
    ''' </summary>
    Public Shared Function mcxFTPuploadFiles() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "FtpUploadFiles"
        dwin.SetTitle("Upload multiple files to the FTP server")
        dwin.AddFileTXT("value", "Source-Pattern", "", "")
        dwin.SetOptional()
        dwin.AddCheckbox("recursive", "Recursive", 0, False)

        If dwin.ShowDialog = DialogResult.OK Then

            Dim value As String
            Dim recursive As Boolean
            Dim panel As Panel = dwin.GetPanel()
            value = GetControl(panel, "value").Text
            recursive = GetControl(panel, "recursive").checked
            toret = ""

            toret &= "FtpUploadFiles(""" & value & """"
            If recursive Then toret &= ", Recursive := True"
            toret &= ")"

            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' Emits an assignment to FtpDirectory rather than a call, for example FtpDirectory = "/pub".
    ''' An empty field still produces FtpDirectory = "".
    ''' </summary>
    Public Shared Function mcxFTPdirectory() As String
        Dim dwin As New dialogWin

        dwin.myFunction = "FtpDirectory"
        dwin.SetTitle("Jump to a different directory on the FTP server")
        dwin.AddTXT("value", "Directory", "")
        If dwin.ShowDialog = DialogResult.OK Then

            Dim panel As Panel = dwin.GetPanel()

            Dim dir As String = GetControl(panel, "value").Text
            Dim toret As String
            toret = ""

            toret &= "FtpDirectory = """ & dir & """"
            Return toret
        End If
        Return Nothing

    End Function

    ''' <summary>
    ''' No input is needed, so the call text is returned directly.
    ''' </summary>
    Public Shared Function mcxFTPDisconnect() As String
        Return "FtpDisconnect()"
    End Function

    ''' <summary>
    ''' The server is positional, while Username and Password are named and always included, even
    ''' when empty. Empty fields give FtpConnect("host", Username := "", Password := "").
    ''' </summary>
    Public Shared Function mcxFTPconnect() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "FtpConnect"
        dwin.SetTitle("Connect to a FTP server")
        dwin.AddTXT("server", "Server", "")
        dwin.AddTXT("user", "User", "")
        dwin.AddTXT("pass", "Password", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim server, user, password As String
            Dim panel As Panel = dwin.GetPanel
            server = GetControl(panel, "server").Text
            user = GetControl(panel, "user").Text
            password = GetControl(panel, "pass").Text

            toret = ""
            toret &= "FtpConnect(""" & server & """"
            toret &= ", Username := """ & user & """"
            toret &= ", Password := """ & password & """"


            toret &= ")"

            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' Packs everything into one colon-separated string argument. For example, proxy and 8080 give
    ''' SetProxy("proxy:8080"), and adding user u with password p gives SetProxy("proxy:8080:u:p").
    ''' </summary>
    Public Shared Function mcxSetProxy() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "SetProxy"
        dwin.SetTitle("Activate a Proxy")
        dwin.AddTXT("server", "Proxy-Server", "")
        dwin.AddNumber("port", "Port", "", "")
        dwin.SetOptional()
        dwin.AddTXT("user", "User", "")
        dwin.AddTXT("pass", "Password", "")

        If dwin.ShowDialog = DialogResult.OK Then
            Dim server, port, user, pass As String
            Dim panel As Panel = dwin.GetPanel
            server = GetControl(panel, "server").Text
            port = GetControl(panel, "port").Text
            user = GetControl(panel, "user").Text
            pass = GetControl(panel, "pass").Text

            toret = ""
            ' The string literal opened here is closed only at the end, so the optional user part
            ' stays inside the same quoted argument.
            toret &= "SetProxy(""" & server & ":" & port
            ' Only a non-empty user triggers the credentials; a password entered without a user is
            ' dropped.
            If user <> "" Then
                toret &= ":" & user & ":" & pass
            End If
            toret &= """)"


            Return toret
        End If

        Return toret
    End Function

    Public Shared Function mcxDownload() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "Download"
        dwin.SetTitle("Download a file from the internet using the GET method")
        dwin.AddURL("url", "URL", "")
        dwin.SetOptional()
        dwin.AddFileTXT("saveas", "Save as", "", "")

        If dwin.ShowDialog = DialogResult.OK Then
            Dim url, saveas As String
            Dim panel As Panel = dwin.GetPanel()
            url = GetControl(panel, "url").Text
            saveas = GetControl(panel, "saveas").Text
            toret = ""

            If saveas = "" Then
                toret &= "txt = Download(""" & url & """)"
            Else
                toret &= "Download(""" & url & """, SaveAs := """ & saveas & """)"
            End If
            Return toret

        End If

        Return toret
    End Function

    ''' <summary>
    ''' myFunction is set to "Upload" while the emitted call is Post. The response is assigned to
    ''' txt, and only the URL is passed; field values come from the separate AddPostData line built
    ''' below.
    ''' </summary>
    Public Shared Function mcxPost() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "Upload"
        dwin.SetTitle("Sends data to a website using the POST method")
        dwin.AddTXT("url", "URL", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim url As String
            Dim panel As Panel = dwin.GetPanel
            url = GetControl(panel, "url").Text
            toret = ""
            toret &= "txt = Post(""" & url & """)"
            Return toret
        End If

        Return toret
    End Function

    ''' <summary>
    ''' Name and value are both passed positionally, name first, as in AddPostData("q", "test").
    ''' </summary>
    Public Shared Function mcxAddPostData() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "AddPostData"
        dwin.SetTitle("Adds a value for POST method")
        dwin.AddTXT("field", "Name", "")
        dwin.AddTXT("value", "Value", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim label, value As String
            Dim panel As Panel = dwin.GetPanel()

            label = GetControl(panel, "field").Text
            value = GetControl(panel, "value").Text
            toret = ""
            toret &= "AddPostData(""" & label & """, """ & value & """)"
            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' The result is assigned to ok, so later script lines can test that variable.
    ''' </summary>
    Public Shared Function mcxPing() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "Ping"
        dwin.SetTitle("Checks if a server is alive")
        dwin.AddTXT("adr", "Address / IP", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim adr As String
            Dim panel As Panel = dwin.GetPanel
            adr = GetControl(panel, "adr").Text
            toret = ""
            toret &= "ok = Ping(""" & adr & """)"
            Return toret
        End If


        Return toret
    End Function

    ''' <summary>
    ''' The dialog labels differ from the keys user and password, but only the keys are used when
    ''' reading back, so the labels can change freely. User and Password are always emitted as named
    ''' arguments; SSL := True is added only when the box is checked.
    ''' </summary>
    Public Shared Function mcxMailLogin() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "MailLogin"
        dwin.SetTitle("Set login data for the mail server")
        dwin.AddTXT("server", "Server", "")
        dwin.AddTXT("user", "Benutzer", "")
        dwin.AddTXT("password", "Kennwort", "")
        dwin.SetOptional()
        dwin.AddCheckbox("ssl", "SSL", 0, False)

        If dwin.ShowDialog = DialogResult.OK Then

            Dim server, user, password As String
            Dim panel As Panel = dwin.GetPanel

            server = GetControl(panel, "server").Text
            user = GetControl(panel, "user").Text
            password = GetControl(panel, "password").Text
            Dim ssl As Boolean = GetControl(panel, "ssl").checked

            toret = ""

            toret &= "MailLogin(""" & server & """"
            toret &= ", User := """ & user & """"
            toret &= ", Password := """ & password & """"
            If ssl Then
                toret &= ", SSL := True"
            End If
            toret &= ")"

            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' All four fields are required. The sender is positional, and recipient, subject and body are
    ''' named MailTo, Subject and Text. The locals fto and sub0 map to the to and subject keys.
    ''' </summary>
    Public Shared Function mcxSendMail() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "SendMail"
        dwin.SetTitle("Send a mail")
        dwin.AddTXT("from", "From E-Mail", "")
        dwin.AddTXT("to", "To E-Mail", "")
        dwin.AddTXT("subject", "Subject", "")
        dwin.AddTXT("msg", "Message", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim from, msg, sub0, fto As String

            Dim panel As Panel = dwin.GetPanel()

            from = GetControl(panel, "from").Text
            fto = GetControl(panel, "to").Text
            sub0 = GetControl(panel, "subject").Text
            msg = GetControl(panel, "msg").Text

            toret = ""

            toret &= "SendMail(""" & from & """"
            toret &= ", MailTo := """ & fto & """"
            toret &= ", Subject := """ & sub0 & """"
            toret &= ", Text := """ & msg & """"
            toret &= ")"

            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' Copies the installed printer names into a list in enumeration order; it is empty when no
    ''' printers are installed. The combos use this list, and its order must match
    ''' defualtPrinterId's scan.
    ''' </summary>
    Private Shared Function Printers() As ArrayList
        Dim toret As New ArrayList
        For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            toret.Add(printer)
        Next
        Return toret
    End Function

    ''' <summary>
    ''' A new PrintDocument's settings name the system default printer, which this method finds by
    ''' position. With printers A, B and C and default B, count goes 0 then 1 and the method returns
    ''' 1.
    ''' </summary>
    Private Shared Function defualtPrinterId() As Integer
        Dim count As Integer = 0
        Dim prndoc As New Printing.PrintDocument
        Dim dp As String = prndoc.DefaultPageSettings.PrinterSettings.PrinterName

        For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
            If dp = printer Then Return count
            count = count + 1
        Next
        ' Falls back to index 0 when the default name matches no installed printer, including when
        ' the list is empty.
        Return 0
    End Function

    ''' <summary>
    ''' The combo opens on the current default printer, and the generated line assigns the chosen
    ''' name, as in DefaultPrinter = "Name".
    ''' </summary>
    Public Shared Function mcxDefaultPrinter() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "DefaultPrinter"
        dwin.SetTitle("Set the default printer")
        dwin.AddCombo("value", "Printer", Printers(), defualtPrinterId, False)

        If dwin.ShowDialog = DialogResult.OK Then
            Dim printer As String
            Dim panel As Panel = dwin.GetPanel
            printer = GetControl(panel, "value").Text
            toret = ""
            toret &= "DefaultPrinter = """ & printer & """"

            Return toret

        End If

        Return toret
    End Function

    ''' <summary>
    ''' Same printer combo as above; the emitted check stores its result in isOnline.
    ''' </summary>
    Public Shared Function mcxPrinterOnline() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "PrinterOnline"
        dwin.SetTitle("Check if a printer is available")
        dwin.AddCombo("value", "Printer", Printers(), defualtPrinterId, False)

        If dwin.ShowDialog = DialogResult.OK Then
            Dim panel As Panel = dwin.GetPanel
            Dim printer As String
            printer = GetControl(panel, "value").Text

            toret = ""
            toret &= "isOnline = PrinterOnline(""" & printer & """)"
            Return toret

        End If
        Return toret
    End Function

    ''' <summary>
    ''' The optional font size is appended unquoted, as a number, with no space after the comma. For
    ''' example, Hi with 12 gives PrintText("Hi",FontSize := 12); an empty size leaves
    ''' PrintText("Hi").
    ''' </summary>
    Public Shared Function mcxPrintText() As String
        Dim toret As String
        Dim dwin As New dialogWin
        dwin.myFunction = "PrintText"
        dwin.SetTitle("Print a text on default printer")
        dwin.AddTXT("value", "Text", "")
        dwin.SetOptional()
        dwin.AddNumber("fontsize", "Font-Size", "", "Pt")

        If dwin.ShowDialog = DialogResult.OK Then
            Dim text, fsize As String
            Dim panel As Panel = dwin.GetPanel
            text = GetControl(panel, "value").Text
            fsize = GetControl(panel, "fontsize").Text


            toret = ""
            toret &= "PrintText(""" & text & """"
            If fsize <> "" Then
                toret &= ",FontSize := " & fsize
            End If
            toret &= ")"

            Return toret

        End If
        Return toret
    End Function

    ''' <summary>
    ''' The hash is computed only when the generated line runs; this method just stores the call's
    ''' result in md5value.
    ''' </summary>
    Public Shared Function mcxMD5() As String
        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "MD5"
        dwin.SetTitle("Return the MD5 Hash from a string")
        dwin.AddTXT("txt", "Text", "")

        If dwin.ShowDialog = DialogResult.OK Then
            Dim panel As Panel = dwin.GetPanel
            Dim text As String
            text = GetControl(panel, "txt").Text

            toret = ""

            toret &= "md5value = MD5(""" & text & """)"
            Return toret
        End If
        Return toret

    End Function

    ''' <summary>
    ''' Like mcxMD5, but the generated line assigns base64value.
    ''' </summary>
    Public Shared Function mcxBase64() As String
        Dim toret As String


        Dim dwin As New dialogWin
        dwin.myFunction = "Base64"
        dwin.SetTitle("Encode a Text to Base64")
        dwin.AddTXT("txt", "Text", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim text As String
            Dim panel As Panel = dwin.GetPanel
            text = GetControl(panel, "txt").Text

            toret = ""

            toret &= "base64value = Base64(""" & text & """)"
            Return toret
        End If
        Return toret
    End Function

    ''' <summary>
    ''' The generated line decodes into txt, the same variable name the Download and Post lines use.
    ''' </summary>
    Public Shared Function mcxFromBase64() As String

        Dim toret As String

        Dim dwin As New dialogWin
        dwin.myFunction = "FromBase64"
        dwin.SetTitle("Decode a Base64 text to clear text")
        dwin.AddTXT("txt", "Base64", "")

        If dwin.ShowDialog = DialogResult.OK Then

            Dim text As String
            Dim panel As Panel = dwin.GetPanel
            text = GetControl(panel, "txt").Text

            ' The text is built in toran, while the cancel path below returns the never-assigned
            ' toret, which is Nothing.
            Dim toran As String
            toran = ""

            toran &= "txt = FromBase64(""" & text & """)"
            Return toran
        End If
        Return toret
    End Function

End Class
