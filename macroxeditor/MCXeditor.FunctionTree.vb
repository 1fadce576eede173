' Builds the editor's function tree: InitPlugin empties Functions, registers folder nodes and
' action entries through AddFunction, then returns Functions. The folders come first, and each one
' names its parent by path. Every action after them names one of those folder paths as its parent
' and binds an AddressOf handler. isZero and GetControl are shared helpers that find controls of a
' Panel by name and test whether their Text is empty. The region at the end holds dialog handlers:
' each creates a form, shows it modally, disposes it and returns a string kept by the form or by
' modMcx.
Imports mcx

Partial Public Class MCXeditor
    ''' <summary>
    ''' Has no As clause, so it returns Object. The caller gets the same Functions collection that
    ''' the AddFunction calls below work on.
    ''' </summary>
    Public Function InitPlugin()
        ' Functions is emptied first, so its contents after this call come only from this call and
        ' not from an earlier one.
        Functions.Clear()

        'Schweizer Messer
        AddFunction("", "Files", "/", "/files", My.Resources.folder2, "", True, Nothing)
        ' The fourth argument spells out the full path rather than building it from the parent. So
        ' "/files" plus "res" is written as "/files/res", and renaming a folder means editing both
        ' its own path and the parent argument of every child.
        AddFunction("", "Resources", "/files", "/files/res", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Windows", "/", "/window", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Keyboard", "/", "/keyboard", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Mouse", "/", "/mouse", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Strings", "/", "/strings", My.Resources.folder2, "", True, Nothing)
        ' Action entries point at the path string, not the display name. The graphics actions
        ' below use "/graphic" as their third argument, so that spelling must stay matched even
        ' though the folder shows as "Graphics".
        AddFunction("", "Graphics", "/", "/graphic", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Audio", "/", "/audio", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Time", "/", "/time", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "System", "/", "/system", My.Resources.folder2, "", True, Nothing)
        ' Service is the second nesting level under System. Its path "/system/service" is the
        ' parent argument of the five service actions further down.
        AddFunction("", "Service", "/system", "/system/service", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Print", "/", "/printer", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Network", "/", "/net", My.Resources.folder2, "", True, Nothing)
        ' FTP and Browser both sit under "/net". The SetProxy, Download, AddPostData, Post and
        ' Ping actions also attach directly to "/net", so that folder holds two subfolders as well
        ' as its own actions.
        AddFunction("", "FTP", "/net", "/net/ftp", My.Resources.folder2, "", True, Nothing)
        AddFunction("", "Browser", "/net", "/net/browser", My.Resources.folder2, "", True, Nothing)
        ' Each nested folder in this block names a parent path that was registered on an earlier
        ' line.
        AddFunction("", "PelroRix", "/", "/pelrorix", My.Resources.folder2, "", True, Nothing)
        ' Logging nests under "/pelrorix", the folder declared on the line before.
        AddFunction("", "Logging", "/pelrorix", "/pelrorix/log", My.Resources.folder2, "", True, Nothing)

        'MyCodeX5Dateien und Ordner
        AddFunction("mcx.files.run", "Run", "/files", "mcx.run.run",
            My.Resources.gear2, "", False, AddressOf mcxRun)

        ' Action entries differ from folders: a dotted id first, then the display name, the parent
        ' folder path, a fourth key string, the gear2 icon, the sixth argument, False and an
        ' AddressOf handler. In the Run entry just above, the key is mcx.run.run while its id is
        ' mcx.files.run. So id and key are separate values, and each must be edited in its own
        ' right.
        AddFunction("mcx.files.filefind", "FileFind", "/files", "mcx.files.filefind",
            My.Resources.gear2, "", False, AddressOf mcxFileFind)

        AddFunction("mcx.files.filedelete", "FileDelete", "/files", "mcx.files.filedelete",
            My.Resources.gear2, "", False, AddressOf mcxFileDelete)

        AddFunction("mcx.files.filerecycle", "FileRecycle", "/files", "mcx.files.filerecycle",
            My.Resources.gear2, "", False, AddressOf mcxFileRecycle)

        AddFunction("mcx.files.filecopy", "FileCopy", "/files", "mcx.files.filecopy",
            My.Resources.gear2, "", False, AddressOf mcxFileCopy)

        ' The third argument must match a folder path exactly. "/files/res" places GetResource and
        ' SaveResource in the Resources subfolder, not directly in Files.
        AddFunction("mcx.files.res.getresource", "GetResource", "/files/res", "mcx.files.res.getresource",
            My.Resources.gear2, "", False, AddressOf mcxGetResource)

        AddFunction("mcx.files.res.saveresource", "SaveResource", "/files/res", "mcx.files.res.saveresource",
            My.Resources.gear2, "", False, AddressOf mcxSaveResource)

        AddFunction("mcx.files.emptyrecyclebin", "EmptyRecycleBin", "/files", "mcx.files.emptyrecyclebin",
            My.Resources.gear2, "", False, AddressOf mcxEmptyRecycleBin)

        AddFunction("mcx.files.showfileopendialog", "ShowFileOpenDialog", "/files", "mcx.files.showfileopendialog",
            My.Resources.gear2, "", False, AddressOf mcxShowFileOpenDialog)

        AddFunction("mcx.files.showfilesavedialog", "ShowFileSaveDialog", "/files", "mcx.files.showfilesavedialog",
            My.Resources.gear2, "", False, AddressOf mcxShowFileSaveDialog)

        AddFunction("mcx.files.showdirectorydialog", "ShowDirectoryDialog", "/files", "mcx.files.showdirectorydialog",
            My.Resources.gear2, "", False, AddressOf mcxShowDirectoryDialog)

        AddFunction("mcx.files.filetouch", "FileTouch", "/files", "mcx.files.filetouch",
            My.Resources.gear2, "", False, AddressOf mcxFileTouch)

        ' WaitFile and WaitFileChanged are the last entries in this group that carry a display
        ' name.
        AddFunction("mcx.files.waitfile", "WaitFile", "/files", "mcx.files.waitfile",
            My.Resources.gear2, "", False, AddressOf mcxWaitFile)

        AddFunction("mcx.files.waitfilechanged", "WaitFileChanged", "/files", "mcx.files.waitfilechanged",
            My.Resources.gear2, "", False, AddressOf mcxWaitFileChanged)

        ' From this entry on, the second argument is empty for every action except the mouse click
        ' entry, whose name is "Klick". The id here has mixed case while the key is all lower
        ' case.
        AddFunction("mcx.files.WaitFileDelete", "", "/files", "mcx.files.waitfiledelete",
            My.Resources.gear2, "", False, AddressOf mcxWaitFileDelete)

        AddFunction("mcx.files.SetFileAttribute", "", "/files", "mcx.files.SetFileAttribute",
            My.Resources.gear2, "", False, AddressOf mcxSetFileAttribute)

        AddFunction("mcx.files.FileRead", "", "/files", "mcx.files.FileRead",
            My.Resources.gear2, "", False, AddressOf mcxFileRead)

        AddFunction("mcx.files.FileWrite", "", "/files", "mcx.files.FileWrite",
            My.Resources.gear2, "", False, AddressOf mcxFileWrite)

        'MyCode5 Fenster
        AddFunction("mcx.window.WaitWindow", "", "/window", "window.WaitWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowWait)

        ' The window entries use keys that begin with "window." and have no "mcx." prefix, while
        ' their ids keep it. So neither string can be derived from the other.
        AddFunction("mcx.window.WatchWindow", "", "/window", "window.WatchWindow",
            My.Resources.gear2, "", False, AddressOf mcxWatchWindow)

        AddFunction("mcx.window.WaitWindowActiveChange", "", "/window", "window.WaitWindowActiveChange",
            My.Resources.gear2, "", False, AddressOf mcxWindowWaitActiveChange)

        AddFunction("mcx.window.CenterWindow", "", "/window", "window.CenterWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowCenter)

        AddFunction("mcx.window.CloseWindow", "", "/window", "window.CloseWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowClose)

        AddFunction("mcx.window.ActivateWindow", "", "/window", "window.ActivateWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowActivate)

        AddFunction("mcx.window.FindWindow", "", "/window", "window.FindWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowFind)

        AddFunction("mcx.window.MinimizeWindow", "", "/window", "window.MinimizeWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowMinimize)

        AddFunction("mcx.window.MaximizeWindow", "", "/window", "window.MaximizeWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowMaximize)

        AddFunction("mcx.window.RestoreWindow", "", "/window", "window.RestoreWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowRestore)

        AddFunction("mcx.window.HideWindow", "", "/window", "window.HideWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowHide)

        AddFunction("mcx.window.ShowWindow", "", "/window", "window.ShowWindow",
            My.Resources.gear2, "", False, AddressOf mcxWindowShow)

        AddFunction("mcx.window.GetWindowPosition", "", "/window", "window.GetWindowPosition",
            My.Resources.gear2, "", False, AddressOf mcxWindowGetPosition)

        AddFunction("mcx.window.SetWindowPosition", "", "/window", "window.SetWindowPosition",
            My.Resources.gear2, "", False, AddressOf mcxWindowSetPosition)

        ' Like every action in this file, this one binds its handler with AddressOf. The handler
        ' name needs to match only a method that exists in the class, not the id or the key.
        AddFunction("mcx.window.WindowOnTop", "", "/window", "window.WindowOnTop",
            My.Resources.gear2, "", False, AddressOf mcxWindowOnTop)

        AddFunction("mcx.window.ActiveWindow", "", "/window", "window.ActiveWindow",
            My.Resources.gear2, "", False, AddressOf mcxActiveWindow)

        AddFunction("mcx.window.GetWindowSize", "", "/window", "window.GetWindowSize",
            My.Resources.gear2, "", False, AddressOf mcxGetWindowSize)

        AddFunction("mcx.window.SetWindowSize", "", "/window", "window.SetWindowSize",
            My.Resources.gear2, "", False, AddressOf mcxSetWindowSize)

        AddFunction("mcx.window.GetWindowTitle", "", "/window", "window.GetWindowTitle",
            My.Resources.gear2, "", False, AddressOf mcxGetWindowTitle)

        AddFunction("mcx.window.SetWindowTitle", "", "/window", "window.SetWindowTitle",
            My.Resources.gear2, "", False, AddressOf mcxSetWindowTitle)

        AddFunction("mcx.window.CloseAllWindows", "", "/window", "window.CloseAllWindows",
            My.Resources.gear2, "", False, AddressOf mcxCloseAllWindows)

        AddFunction("mcx.window.MaximizeAllWindows", "", "/window", "window.MaximizeAllWindows",
            My.Resources.gear2, "", False, AddressOf mcxMaximizeAllWindows)

        AddFunction("mcx.window.MinimizeAllWindows", "", "/window", "window.MinimizeAllWindows",
            My.Resources.gear2, "", False, AddressOf mcxMinimizeAllWindows)

        AddFunction("mcx.window.RestoreAllWindows", "", "/window", "window.RestoreAllWindows",
            My.Resources.gear2, "", False, AddressOf mcxRestoreAllWindows)

        AddFunction("mcx.window.FlashWindow", "", "/window", "window.FlashWindow",
            My.Resources.gear2, "", False, AddressOf mcxFlashWindow)

        'MyCodeX5 Tastatursachen
        AddFunction("mcx.kb.text", "", "/keyboard", "mcx.kb.text",
            My.Resources.gear2, "tastatur,keyboard,senden,sendtext,textsend,text,send", False, AddressOf mcxText)

        ' mcxKey is defined at the end of this class. It opens frmKey modally and returns that
        ' form's ReturnValue. The mcx.kb.text entry above is the only entry in this method with a
        ' non-empty sixth argument, a comma-separated word list.
        AddFunction("mcx.kb.key", "", "/keyboard", "mcx.kb.key",
            My.Resources.gear2, "", False, AddressOf mcxKey)

        AddFunction("mcx.kb.BlockInput", "", "/keyboard", "mcx.kb.BlockInput",
            My.Resources.gear2, "", False, AddressOf mcxBlockInput)


        'MyCodeX5 Mausefunktionen
        AddFunction("mcx.mouse.click", "Klick", "/mouse", "mcx.mouse.text",
           My.Resources.gear2, "", False, AddressOf mcxClick)

        ' The mouse entries all attach to "/mouse". The click entry above is the only one here
        ' with a display name.
        AddFunction("mcx.mouse.MousePos", "", "/mouse", "mcx.mouse.MousePos",
           My.Resources.gear2, "", False, AddressOf mcxMousePos)

        AddFunction("mcx.mouse.DriveMouse", "", "/mouse", "mcx.mouse.DriveMouse",
           My.Resources.gear2, "", False, AddressOf mcxDriveMouse)

        AddFunction("mcx.mouse.CurColor", "", "/mouse", "mcx.mouse.CurColor",
           My.Resources.gear2, "", False, AddressOf mcxCurColor)

        AddFunction("mcx.mouse.CurColorWait", "", "/mouse", "mcx.mouse.CurColorWait",
           My.Resources.gear2, "", False, AddressOf mcxCurColorWait)

        AddFunction("mcx.mouse.CurColorWatch", "", "/mouse", "mcx.mouse.CurColorWatch",
           My.Resources.gear2, "", False, AddressOf mcxCurColorWatch)

        ' Press and release are registered as separate entries for each button (L, M and R). A
        ' script can therefore hold a button down across other actions.
        AddFunction("mcx.mouse.MouseDownL", "", "/mouse", "mcx.mouse.MouseDownL",
           My.Resources.gear2, "", False, AddressOf mcxMouseDownL)

        AddFunction("mcx.mouse.MouseUpL", "", "/mouse", "mcx.mouse.MouseUpL",
           My.Resources.gear2, "", False, AddressOf mcxMouseUpL)

        AddFunction("mcx.mouse.MouseDownM", "", "/mouse", "mcx.mouse.MouseDownM",
           My.Resources.gear2, "", False, AddressOf mcxMouseDownM)

        AddFunction("mcx.mouse.MouseUpM", "", "/mouse", "mcx.mouse.MouseUpM",
           My.Resources.gear2, "", False, AddressOf mcxMouseUpM)

        AddFunction("mcx.mouse.MouseDownR", "", "/mouse", "mcx.mouse.MouseDownR",
           My.Resources.gear2, "", False, AddressOf mcxMouseDownR)

        AddFunction("mcx.mouse.MouseUpR", "", "/mouse", "mcx.mouse.MouseUpR",
           My.Resources.gear2, "", False, AddressOf mcxMouseUpR)

        AddFunction("mcx.mouse.MouseWheel", "", "/mouse", "mcx.mouse.MouseWheel",
           My.Resources.gear2, "", False, AddressOf mcxMouseWheel)

        ' The time actions are the only children of "/time".
        AddFunction("mcx.time.Wait", "", "/time", "mcx.time.Wait",
           My.Resources.gear2, "", False, AddressOf mcxWait)

        AddFunction("mcx.time.WaitIdle", "", "/time", "mcx.time.WaitIdle",
           My.Resources.gear2, "", False, AddressOf mcxWaitIdle)

        AddFunction("mcx.time.WaitFromIdle", "", "/time", "mcx.time.WaitFromIdle",
           My.Resources.gear2, "", False, AddressOf mcxWaitFromIdle)

        ' The power, session, clipboard and monitor actions all attach directly to "/system",
        ' beside the Service subfolder.
        AddFunction("mcx.system.StandBy", "", "/system", "mcx.system.StandBy",
         My.Resources.gear2, "", False, AddressOf mcxStandBy)

        AddFunction("mcx.system.Hibernate", "", "/system", "mcx.system.Hibernate",
            My.Resources.gear2, "", False, AddressOf mcxHibernate)

        AddFunction("mcx.system.ShutDown", "", "/system", "mcx.system.ShutDown",
           My.Resources.gear2, "", False, AddressOf mcxShutDown)

        AddFunction("mcx.system.Reboot", "", "/system", "mcx.system.Reboot",
           My.Resources.gear2, "", False, AddressOf mcxReboot)

        AddFunction("mcx.system.LogOff", "", "/system", "mcx.system.LogOff",
           My.Resources.gear2, "", False, AddressOf mcxLogOff)

        AddFunction("mcx.system.LockWortskation", "", "/system", "mcx.system.LockWortskation",
           My.Resources.gear2, "", False, AddressOf mcxLockWorkstation)

        AddFunction("mcx.system.Clip", "", "/system", "mcx.system.Clip",
           My.Resources.gear2, "", False, AddressOf mcxClip)

        AddFunction("mcx.system.ClipboardWait", "", "/system", "mcx.system.ClipboardWait",
           My.Resources.gear2, "", False, AddressOf mcxClipboardWait)

        AddFunction("mcx.system.ClipboardWaitChange", "", "/system", "mcx.system.ClipboardWaitChange",
           My.Resources.gear2, "", False, AddressOf mcxClipboardWaitChange)

        AddFunction("mcx.system.MonitorOff", "", "/system", "mcx.system.MonitorOff",
           My.Resources.gear2, "", False, AddressOf mcxMonitorOff)

        AddFunction("mcx.system.MonitorOn", "", "/system", "mcx.system.MonitorOn",
           My.Resources.gear2, "", False, AddressOf mcxMonitorOn)

        ' The printer ids use the "mcx.printer." prefix while their keys use "mcx.system.", and
        ' their parent is "/printer". The prefix therefore does not decide the folder; only the
        ' third argument does.
        AddFunction("mcx.printer.DefaultPrinter", "", "/printer", "mcx.system.DefaultPrinter",
           My.Resources.gear2, "", False, AddressOf mcxDefaultPrinter)

        AddFunction("mcx.printer.PrinterOnline", "", "/printer", "mcx.system.PrinterOnline",
           My.Resources.gear2, "", False, AddressOf mcxPrinterOnline)

        AddFunction("mcx.printer.PrintText", "", "/printer", "mcx.system.PrintText",
           My.Resources.gear2, "", False, AddressOf mcxPrintText)

        ' These five actions go into the nested "/system/service" folder, not into "/system"
        ' itself.
        AddFunction("mcx.system.ServiceStart", "", "/system/service", "mcx.system.ServiceStart",
           My.Resources.gear2, "", False, AddressOf mcxServiceStart)

        AddFunction("mcx.system.ServiceStop", "", "/system/service", "mcx.system.ServiceStop",
           My.Resources.gear2, "", False, AddressOf mcxServiceStop)

        AddFunction("mcx.system.ServiceInstall", "", "/system/service", "mcx.system.ServiceInstall",
           My.Resources.gear2, "", False, AddressOf mcxServiceInstall)

        AddFunction("mcx.system.ServiceUnInstall", "", "/system/service", "mcx.system.ServiceUnInstall",
           My.Resources.gear2, "", False, AddressOf mcxServiceUninstall)

        AddFunction("mcx.system.ServiceRunning", "", "/system/service", "mcx.system.ServiceRunning",
           My.Resources.gear2, "", False, AddressOf mcxServiceRunning)

        'Netzwerk
        AddFunction("mcx.net.FtpWelcomeMessage", "", "/net/ftp", "mcx.FtpWelcomeMessage",
           My.Resources.gear2, "", False, AddressOf mcxFtpWelcomeMessage)

        ' The FTP keys drop the "net" segment ("mcx.FtpBannerMessage") while the ids keep it.
        AddFunction("mcx.net.FtpBannerMessage", "", "/net/ftp", "mcx.FtpBannerMessage",
           My.Resources.gear2, "", False, AddressOf mcxFtpBannerMessage)


        AddFunction("mcx.net.FtpConnect", "", "/net/ftp", "mcx.FtpConnect",
           My.Resources.gear2, "", False, AddressOf mcxFtpConnect)

        AddFunction("mcx.net.FtpDisconnect", "", "/net/ftp", "mcx.FtpDisconnect",
           My.Resources.gear2, "", False, AddressOf mcxFtpDisconnect)

        AddFunction("mcx.net.FtpChangeToUpperDir", "", "/net/ftp", "mcx.FtpChangeToUpperDir",
           My.Resources.gear2, "", False, AddressOf mcxFtpChangeToUpperDir)

        AddFunction("mcx.net.FtpDeleteFile", "", "/net/ftp", "mcx.FtpDeleteFile",
           My.Resources.gear2, "", False, AddressOf mcxFtpDeleteFile)

        AddFunction("mcx.net.FtpDeleteDirectory", "", "/net/ftp", "mcx.FtpDeleteDirectory",
           My.Resources.gear2, "", False, AddressOf mcxFtpDeleteDirectory)

        AddFunction("mcx.net.FtpRename", "", "/net/ftp", "mcx.FtpRename",
           My.Resources.gear2, "", False, AddressOf mcxFtpRename)

        AddFunction("mcx.net.FtpTransferMode", "", "/net/ftp", "mcx.FtpTransferMode",
           My.Resources.gear2, "", False, AddressOf mcxFtpTransferMode)

        AddFunction("mcx.net.FtpDir", "", "/net/ftp", "mcx.FtpDir",
           My.Resources.gear2, "", False, AddressOf mcxFtpDir)

        AddFunction("mcx.net.FtpDirFiles", "", "/net/ftp", "mcx.FtpDirFiles",
           My.Resources.gear2, "", False, AddressOf mcxFtpDirFiles)

        AddFunction("mcx.net.FtpDirDirectories", "", "/net/ftp", "mcx.FtpDirDirectories",
           My.Resources.gear2, "", False, AddressOf mcxFtpDirDirectories)

        ' Visual Basic identifiers are case-insensitive, so AddressOf mcxFtpUploadfile binds
        ' whichever method has that name in any casing.
        AddFunction("mcx.net.FtpUploadFile", "", "/net/ftp", "mcx.FtpUploadFile",
           My.Resources.gear2, "", False, AddressOf mcxFtpUploadfile)

        AddFunction("mcx.net.FtpUploadFiles", "", "/net/ftp", "mcx.FtpUploadFiles",
           My.Resources.gear2, "", False, AddressOf mcxFtpUploadfiles)

        AddFunction("mcx.net.FtpRawDir", "", "/net/ftp", "mcx.FtpRawDir",
           My.Resources.gear2, "", False, AddressOf mcxFtpRawDir)

        ' Same as the upload entries: the handler casing differs from the id, which Visual Basic
        ' ignores when resolving the name.
        AddFunction("mcx.net.FtpDownloadFile", "", "/net/ftp", "mcx.FtpDownloadFile",
           My.Resources.gear2, "", False, AddressOf mcxFtpDownloadfile)

        AddFunction("mcx.net.FtpDownloadFiles", "", "/net/ftp", "mcx.FtpDownloadFiles",
           My.Resources.gear2, "", False, AddressOf mcxFtpDownloadFiles)

        AddFunction("mcx.net.FtpFileExists", "", "/net/ftp", "mcx.FtpFileExists",
           My.Resources.gear2, "", False, AddressOf mcxFtpFileExists)

        AddFunction("mcx.net.FtpGetSystem", "", "/net/ftp", "mcx.FtpGetSystem",
           My.Resources.gear2, "", False, AddressOf mcxFtpGetSystem)

        AddFunction("mcx.net.FtpMkDir", "", "/net/ftp", "mcx.FtpMkDir",
           My.Resources.gear2, "", False, AddressOf mcxFtpMkDir)

        AddFunction("mcx.net.FtpDirectory", "", "/net/ftp", "mcx.FtpDirectory",
           My.Resources.gear2, "", False, AddressOf mcxFtpDirectory)

        ' The browser actions all attach to "/net/browser".
        AddFunction("mcx.net.BrowserOpen", "", "/net/browser", "mcx.net.BrowserOpen",
            My.Resources.gear2, "", False, AddressOf mcxBrowserOpen)

        AddFunction("mcx.net.BrowserWaitSubmit", "", "/net/browser", "mcx.net.BrowserWaitSubmit",
            My.Resources.gear2, "", False, AddressOf mcxBrowserWaitSubmit)

        AddFunction("mcx.net.BrowserWaitClose", "", "/net/browser", "mcx.net.BrowserWaitClose",
           My.Resources.gear2, "", False, AddressOf mcxBrowserWaitClose)

        ' The handler name ends in "Loaded" while the id and key end in "Load". The binding comes
        ' only from the AddressOf target.
        AddFunction("mcx.net.BrowserWaitLoad", "", "/net/browser", "mcx.net.BrowserWaitLoad",
           My.Resources.gear2, "", False, AddressOf mcxBrowserWaitLoaded)

        AddFunction("mcx.net.BrowserClose", "", "/net/browser", "mcx.net.BrowserClose",
           My.Resources.gear2, "", False, AddressOf mcxBrowserClose)

        AddFunction("mcx.net.BrowserSetValue", "", "/net/browser", "mcx.net.BrowserSetValue",
           My.Resources.gear2, "", False, AddressOf mcxBrowserSetValue)

        AddFunction("mcx.net.BrowserSubmit", "", "/net/browser", "mcx.net.BrowserSubmit",
           My.Resources.gear2, "", False, AddressOf mcxBrowserSubmit)

        AddFunction("mcx.net.BrowserClick", "", "/net/browser", "mcx.net.BrowserClick",
           My.Resources.gear2, "", False, AddressOf mcxBrowserClick)

        AddFunction("mcx.net.BrowserScreenshot", "", "/net/browser", "mcx.net.BrowserScreenshot",
           My.Resources.gear2, "", False, AddressOf mcxBrowserScreenshot)

        ' Attached to "/net" itself, beside the FTP and Browser subfolders.
        AddFunction("mcx.net.SetProxy", "", "/net", "mcx.net.SetProxy",
           My.Resources.gear2, "", False, AddressOf mcxSetProxy)

        AddFunction("mcx.net.Download", "", "/net", "mcx.net.Download",
           My.Resources.gear2, "", False, AddressOf mcxDownload)

        AddFunction("mcx.net.AddPostData", "", "/net", "mcx.net.AddPostData",
           My.Resources.gear2, "", False, AddressOf mcxAddPostData)

        AddFunction("mcx.net.Post", "", "/net", "mcx.net.Post",
          My.Resources.gear2, "", False, AddressOf mcxPost)

        AddFunction("mcx.net.Ping", "", "/net", "mcx.net.Ping",
         My.Resources.gear2, "", False, AddressOf mcxPing)

        'Audio
        AddFunction("mcx.audio.AudioPlay", "", "/audio", "mcx.audio.AudioPlay",
         My.Resources.gear2, "", False, AddressOf mcxAudioPlay)

        ' The audio actions all attach to "/audio". They include playback variants (wait, loop),
        ' stop, system sounds and recording start and stop.
        AddFunction("mcx.audio.AudioPlayWait", "", "/audio", "mcx.audio.AudioPlayWait",
          My.Resources.gear2, "", False, AddressOf mcxAudioPlayWait)

        AddFunction("mcx.audio.AudioPlayLoop", "", "/audio", "mcx.audio.AudioPlayLoop",
          My.Resources.gear2, "", False, AddressOf mcxAudioPlayLoop)

        AddFunction("mcx.audio.AudioStop", "", "/audio", "mcx.audio.AudioStop",
        My.Resources.gear2, "", False, AddressOf mcxAudioStop)

        AddFunction("mcx.audio.PlaySystemSound", "", "/audio", "mcx.audio.PlaySystemSound",
       My.Resources.gear2, "", False, AddressOf mcxPlaySystemSound)

        AddFunction("mcx.audio.AudioRecord", "", "/audio", "mcx.audio.AudioRecord",
           My.Resources.gear2, "", False, AddressOf mcxAudioRecord)

        AddFunction("mcx.audio.AudioRecordStop", "", "/audio", "mcx.audio.AudioRecordStop",
         My.Resources.gear2, "", False, AddressOf mcxAudioRecordStop)

        'Strings
        AddFunction("mcx.strings.MD5", "", "/strings", "mcx.strings.MD5",
        My.Resources.gear2, "", False, AddressOf mcxMD5)

        ' Base64 and FromBase64 are separate entries, one for each direction of the conversion.
        AddFunction("mcx.strings.Base64", "", "/strings", "mcx.strings.Base64",
        My.Resources.gear2, "", False, AddressOf mcxBase64)

        AddFunction("mcx.strings.FromBase64", "", "/strings", "mcx.strings.FromBase64",
        My.Resources.gear2, "", False, AddressOf mcxFromBase64)

        AddFunction("mcx.strings.GeneratePassword", "", "/strings", "mcx.strings.GeneratePassword",
        My.Resources.gear2, "", False, AddressOf mcxGeneratePassword)

        AddFunction("mcx.strings.PasswordBox", "", "/strings", "mcx.strings.PasswordBox",
        My.Resources.gear2, "", False, AddressOf mcxPasswordBox)

        'Graphic
        AddFunction("mcx.graphic.Screenshot", "", "/graphic", "mcx.graphic.Screenshot",
        My.Resources.gear2, "", False, AddressOf mcxScreenshot)

        ' The graphics actions all attach to "/graphic", the path string of the folder displayed
        ' as "Graphics".
        AddFunction("mcx.graphic.ScreenshotActive", "", "/graphic", "mcx.graphic.ScreenshotActive",
        My.Resources.gear2, "", False, AddressOf mcxScreenshotActive)

        AddFunction("mcx.graphic.ClickPicture", "", "/graphic", "mcx.graphic.ClickPicture",
        My.Resources.gear2, "", False, AddressOf mcxClickPicture)

        AddFunction("mcx.graphic.FindPicture", "", "/graphic", "mcx.graphic.FindPicture",
       My.Resources.gear2, "", False, AddressOf mcxFindPicture)

        AddFunction("mcx.graphic.WebcamSavePicture", "", "/graphic", "mcx.graphic.WebcamSavePicture",
       My.Resources.gear2, "", False, AddressOf mcxWebcamSavePicture)

        'PelroRix
        AddFunction("mcx.graphic.LogShow", "", "/pelrorix/log", "mcx.graphic.LogShow",
       My.Resources.gear2, "", False, AddressOf mcxLogShow)

        ' The logging actions keep "mcx.graphic." ids although they are filed under
        ' "/pelrorix/log". Editing these strings changes what the entries are registered under.
        AddFunction("mcx.graphic.LogHide", "", "/pelrorix/log", "mcx.graphic.LogHide",
       My.Resources.gear2, "", False, AddressOf mcxLogHide)

        ' Last entry of the logging group, with the same "mcx.graphic." id pattern as the two
        ' above it.
        AddFunction("mcx.graphic.Log", "", "/pelrorix/log", "mcx.graphic.Log",
      My.Resources.gear2, "", False, AddressOf mcxLog)

        ' Functions now holds the folders first, then the actions, in the order of the calls
        ' above.
        Return Functions
    End Function

    ''' <summary>
    ''' Returns True only when every control named in C has empty Text. An empty array also gives
    ''' True. Example: with C = {"a", "b"}, where "a" is empty and "b" holds "x", the loop sets ret
    ''' to False at "b" and the result is False.
    ''' </summary>
    Public Shared Function isZero(ByVal pan As Panel, ByVal C() As String) As Boolean
        ' Starts True and can only be switched to False. The loop does not stop early, so every
        ' name is looked up even after a non-empty one is found.
        Dim ret As Boolean = True
        For Each s As String In C
            ' Every name in C must belong to a control directly in pan.Controls. If a name has no
            ' match, GetControl yields Nothing and reading .Text throws a NullReferenceException.
            If GetControl(pan, s).Text <> "" Then
                ret = False
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Has no As clause, so it returns Object. When no control matches, the loop ends without a
    ''' Return, and the function gives Nothing, the default for Object.
    ''' </summary>
    Public Shared Function GetControl(ByVal pan As Panel, ByVal name As String)
        ' Searches only the panel's direct children. A control placed inside a nested container on
        ' the panel is not found.
        For Each i In pan.Controls
            ' i is typed Object, so .name is resolved by late binding at run time.
            If i.name = name Then
                ' Returns the first control whose name matches. Any later control with the same
                ' name is never reached.
                Return i
            End If
        Next
    End Function

#Region "mcx Functions"

    'Dialogs
    Public Shared Function mcxWebBrowser() As String
        ' A new frmWebBrowser is created on each call, so no state carries over from an earlier
        ' dialog except what the form itself keeps elsewhere.
        Dim frm As New frmWebBrowser
        frm.ShowDialog()
        ' A form shown with ShowDialog is hidden rather than disposed when closed; it is disposed
        ' here, and its ReturnValue field can still be read.
        frm.Dispose()
        Return frm.ReturnValue
    End Function
    ''' <summary>
    ''' Registered above as the handler for mcx.kb.key. It follows the same create, show, dispose
    ''' and read pattern as mcxWebBrowser.
    ''' </summary>
    Public Shared Function mcxKey() As String
        Dim frm As New frmKey
        ' ShowDialog blocks until the form closes, so ReturnValue is read only after the user has
        ' finished with the dialog.
        frm.ShowDialog()
        frm.Dispose()
        ' Returns whatever frmKey stored in ReturnValue by the time it closed.
        Return frm.ReturnValue
    End Function
    ''' <summary>
    ''' Registered above as the handler for mcx.kb.text. It works like mcxKey but uses frmText.
    ''' </summary>
    Public Shared Function mcxText() As String
        Dim frm As New frmText
        frm.ShowDialog()
        frm.Dispose()
        Return frm.ReturnValue
    End Function
    ''' <summary>
    ''' Unlike the other dialog handlers, this takes an input string and returns a value not kept by
    ''' the form.
    ''' </summary>
    Public Shared Function mcxMessage(ByVal inp As String) As String
        Dim frm As New frmMessage
        ' The text is placed in TextBox1 before ShowDialog, so it is already there when the dialog
        ' appears.
        frm.TextBox1.Text = inp
        frm.ShowDialog()
        frm.Dispose()
        ' The result comes from modMcx.RET, a field outside the form, not from a form field. The
        ' returned string is whatever RET holds once the dialog has closed.
        Return modMcx.RET
    End Function

#End Region

End Class
