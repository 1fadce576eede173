Imports macroxeditor.MacroX
Imports macroxeditor.MacroX.MouseHook
Imports macroxeditor.MacroX.KeyboardHook

Imports WindowsInput

Imports System.Reflection
Imports System.ServiceProcess
Imports Newtonsoft
Imports System.IO.Compression
Partial Public Class MCXeditor
    Public Sub AddFunction(ByVal AssemblyName As String, ByVal FunctionShortDescription As String, ByVal folder As String, ByVal key As String, ByVal pic As Image, ByVal tags As String, Optional ByVal isFolder As Boolean = False, Optional dlgt As MyStringDelegate = Nothing)
        Dim myFunc As New myFunction
        ' With no description, the last dot-separated part of AssemblyName is used, so "A.B.Run"
        ' is shown as "Run".
        If FunctionShortDescription = "" Then
            Dim nameParts() As String
            nameParts = AssemblyName.Split(".")
            FunctionShortDescription = nameParts(nameParts.Count() - 1)
        End If


        myFunc.FunctionName = FunctionShortDescription
        myFunc.Tag = AssemblyName
        myFunc.Folder = folder
        myFunc.isFolder = isFolder
        myFunc.Key = key
        myFunc.Pic = pic
        myFunc.tags = tags
        ' Folder entries never get a delegate.
        If Not isFolder Then myFunc.dlg = dlgt

        ' An empty key becomes Nothing so Collection.Add stores the entry without a key; a
        ' non-empty key already in the collection makes Add throw.
        If AssemblyName = "" Then AssemblyName = Nothing
        Functions.Add(myFunc, AssemblyName)
    End Sub

    Public Function CallFunction(ByVal dlgt As MyStringDelegate, inp As String, DevFolder As String) As String
        ' This is stored in a shared field before the delegate runs, so the function can read the
        ' project folder; the latest call sets it for every instance.
        myDevFolder = DevFolder
        Dim r As String = dlgt.Invoke(inp)
        Return r
    End Function
Public Shared Function CaptureAll() As Bitmap
        ' Determine the total size of the image that must be captured
        ' ... this involves figuring out what the "upper-left corner" of the image would be in screen coordinates,
        ' ... and the "bottom-right corner" of the image would be in screen coordinates
        Dim screenSize As Rectangle = My.Computer.Screen.Bounds
        Dim minLeftCoordinate As Integer = 0
        Dim minTopCoordinate As Integer = 0
        For Each sc As Screen In Screen.AllScreens
            ' Include every screen's bounds
            With sc
                ' Determine if we have a new minima or maxima in any direction
                screenSize = Rectangle.Union(screenSize, .Bounds)
                If .Bounds.Left < minLeftCoordinate Then minLeftCoordinate = .Bounds.Left
                If .Bounds.Top < minTopCoordinate Then minTopCoordinate = .Bounds.Top
                If .Bounds.Left < 0 Then minLeftCoordinate = .Bounds.Left
            End With
        Next

        ' Create the target bitmap where the scren shot will be copied
        Dim bmp As Bitmap = New Bitmap(screenSize.Width, screenSize.Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)

        ' Capture the entire area by copying the screens' contents to the target bitmap
        Using g As Graphics = Graphics.FromImage(bmp)
            ' The copy starts at the lowest screen coordinate, so with a second screen 1920 wide
            ' at x=-1920, the capture starts at -1920 and that screen lands at bitmap x=0.
            g.CopyFromScreen(minLeftCoordinate, minTopCoordinate, 0, 0, New Size(screenSize.Width, screenSize.Height))
        End Using

        ' Return the resulting image
        Return bmp
    End Function


    Public Sub CloseAllScreens(ByVal fName As String)
        For Each frm In _cropperForms
            frm.Close()
        Next
        ' CropEnd is raised only after all cropper windows have been closed.
        RaiseEvent CropEnd(fName)

    End Sub

    Public Function ScreenCropper(Optional ByVal DevFolder As String = "") As String
        Dim imgAll As Bitmap = CaptureAll()
        ' The shot starts at the lowest screen coordinates (see CaptureAll), which become its 0,0.
        Dim originX As Integer = Screen.AllScreens.Min(Function(s) s.Bounds.X)
        Dim originY As Integer = Screen.AllScreens.Min(Function(s) s.Bounds.Y)
        For Each sc In Screen.AllScreens
            Dim frm As New frmCropper()

            frm.myResFolder = DevFolder & "\res\"
            frm.Location = New System.Drawing.Point(sc.Bounds.X, sc.Bounds.Y)
            frm.Width = sc.Bounds.Width
            frm.Height = sc.Bounds.Height

            Dim rr As New Rectangle(sc.Bounds.X - originX, sc.Bounds.Y - originY, sc.Bounds.Width, sc.Bounds.Height)

            Dim bnew As Bitmap = imgAll.Clone(rr, System.Drawing.Imaging.PixelFormat.Undefined)

            frm.PictureBox1.Image = bnew
            ' A CloseAll from any cropper closes every cropper window.
            AddHandler frm.CloseAll, AddressOf CloseAllScreens
            _cropperForms.Add(frm)

            frm.Show()
        Next
        imgAll.Dispose()

    End Function


End Class
