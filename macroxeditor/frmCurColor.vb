Imports System.Runtime.InteropServices

Public Class frmCurColor

    Private Sub frmCurColor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Item order fixes the indexes tested in Button1_Click and taken from FunctionID.
        cFun.Items.AddRange(New Object() {"No Wait", "Wait for Color", "Watch for Color"})


        ' FunctionID must be 0, 1 or 2 and set before the form loads; any other value makes
        ' SelectedIndex throw.
        cFun.SelectedIndex = FunctionID
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Public Function Plausi1() As Boolean
        If txtX.Text = "" Or txtY.Text = "" Then
            MsgBox("Cursor Position is required")
            Return False
        End If
        If TextBox2.Text = "" Then
            MsgBox("Color Value is required")
            Return False
        End If
        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Result As String = ""
        If cFun.SelectedIndex = 0 Then
            ' Index 0 skips Plausi1, so empty fields still yield a line. The captured color is
            ' appended after a quote mark rather than passed as an argument.
            Result = "color = CurColor(" + txtX.Text + "," + txtY.Text + ") '" + TextBox2.Text
        End If
        If cFun.SelectedIndex = 1 Then
            If Plausi1() = True Then
                Result = "CurColorWait(" + txtX.Text + "," + txtY.Text + "," + TextBox2.Text + ")"
            End If
        End If
        If cFun.SelectedIndex = 2 Then
            If Plausi1() = True Then
                Result = "CurColorWatch(" + txtX.Text + "," + txtY.Text + "," + TextBox2.Text + ")"
            End If
        End If
        ' When validation fails the dialog stays open, so the missing field can be filled in.
        If cFun.SelectedIndex > 0 And Result = "" Then Exit Sub
        ReturnValue = Result
        Me.Close()
    End Sub

    Private Sub Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel2.Paint

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If IsNumeric(txtX.Text) And IsNumeric(txtY.Text) Then
            ' Puts the cursor back on the last captured point so a new drag starts there. Text
            ' that is no number is left alone.
            Cursor.Position = New Point(txtX.Text, txtY.Text)
        End If
        ' Each 50 ms tick runs DoZoom, about 20 captures per second, until MouseUp disables the
        ' timer.
        Timer1.Enabled = True
        Me.Cursor = Cursors.Hand
        PictureBox1.Visible = False
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Me.Cursor = Cursors.Default
        Timer1.Enabled = False
        PictureBox1.Visible = True
    End Sub

    ''' <summary>
    ''' Set FunctionID before showing the dialog and read ReturnValue after it closes; ReturnValue
    ''' stays empty on Cancel.
    ''' </summary>
    Public FunctionID As Integer = 0
    Public ReturnValue As String = ""

#Region "Zoom"

    Private Declare Function GetDC Lib "user32.dll" (ByVal hwnd As IntPtr) As IntPtr
    Public Declare Function GetWindowDC Lib "User32.dll" (ByVal hWnd As IntPtr) As IntPtr


    Private Structure RectAPI
        Dim left As Long
        Dim tOp As Long
        Dim Right As Long
        Dim Bottom As Long
    End Structure
    Private Structure SizeRect
        Dim left As Long
        Dim top As Long
        Dim Width As Long
        Dim Height As Long
    End Structure


    'BitBlt Flags
    Public Enum TernaryRasterOperations As UInteger
        ' <summary>dest = source</summary>
        SRCCOPY = &HCC0020
        ' <summary>dest = source OR dest</summary>
        SRCPAINT = &HEE0086
        ' <summary>dest = source AND dest</summary>
        SRCAND = &H8800C6
        ' <summary>dest = source XOR dest</summary>
        SRCINVERT = &H660046
        ' <summary>dest = source AND (NOT dest)</summary>
        SRCERASE = &H440328
        ' <summary>dest = (NOT source)</summary>
        NOTSRCCOPY = &H330008
        ' <summary>dest = (NOT src) AND (NOT dest)</summary>
        NOTSRCERASE = &H1100A6
        ' <summary>dest = (source AND pattern)</summary>
        MERGECOPY = &HC000CA
        ' <summary>dest = (NOT source) OR dest</summary>
        MERGEPAINT = &HBB0226
        ' <summary>dest = pattern</summary>
        PATCOPY = &HF00021
        ' <summary>dest = DPSnoo</summary>
        PATPAINT = &HFB0A09
        ' <summary>dest = pattern XOR dest</summary>
        PATINVERT = &H5A0049
        ' <summary>dest = (NOT dest)</summary>
        DSTINVERT = &H550009
        ' <summary>dest = BLACK</summary>
        BLACKNESS = &H42
        ' <summary>dest = WHITE</summary>
        WHITENESS = &HFF0062
        ''' <summary>
        ''' Capture window as seen on screen.  This includes layered windows 
        ''' such as WPF windows with AllowsTransparency="true"
        ''' </summary>
        CAPTUREBLT = &H40000000
    End Enum

    Private Declare Function StretchBlt Lib "gdi32.dll" (ByVal hdcDest As _
     IntPtr, ByVal nXOriginDest As Integer, ByVal nYOriginDest As Integer, _
    ByVal nWidthDest As Integer, ByVal nHeightDest As Integer, ByVal hdcSrc _
     As IntPtr, ByVal nXOriginSrc As Integer, ByVal nYOriginSrc As Integer, _
    ByVal nWidthSrc As Integer, ByVal nHeightSrc As Integer, ByVal dwRop As _
     TernaryRasterOperations) As Boolean

    Private Const SRCCOPY As Long = &HCC0020
    Private Const PATCOPY As Long = &HF00021


    Private Declare Function GetDesktopWindow Lib "user32.dll" () As IntPtr
    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Boolean
    Public Declare Function GetSysColor Lib "user32.dll" (ByVal nIndex As Int32) As Int32

    Private Declare Function CreateCompatibleDC Lib "gdi32.dll" (ByVal hRefDC As IntPtr) As IntPtr
    Private Declare Function CreateCompatibleBitmap Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer) As IntPtr
    Public Declare Function SelectObject Lib "Gdi32.dll" (ByVal hdc As IntPtr, ByVal hObject As IntPtr) As IntPtr
    Private Declare Function CreatePatternBrush Lib "gdi32.dll" (ByVal hbmp As IntPtr) As IntPtr
    Private Declare Function DeleteDC Lib "gdi32.dll" (ByVal hdc As IntPtr) As Boolean
    Private Declare Function DeleteObject Lib "gdi32.dll" (ByVal hObject As IntPtr) As Boolean
    Private Declare Function PatBlt Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nXLeft As Integer, ByVal nYLeft As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal dwRop As TernaryRasterOperations) As Boolean

    Public Declare Function SetPixelV Lib "gdi32.dll" (ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal crColor As Integer) As Integer

    Public Declare Function GetPixel Lib "gdi32" (ByVal hdc As IntPtr, ByVal X As Integer, ByVal Y As Integer) As Integer

    Private Sub DoZoom()
        Dim mDC As IntPtr
        Dim hDcPopup As Integer
        Dim Ticket As Long
        Dim TargetWidth As Long
        Dim h1 As IntPtr
        Dim zoomScale As Integer = 20

        'Get Window Handle of Destop
        hDcPopup = GetDesktopWindow()
        'Get Device Handle of Desktop==> We can copy this using BitBlt
        mDC = GetDC(hDcPopup)

        ' This local hides the form's own ClientSize inside DoZoom, so every ClientSize below is
        ' the zoom target rectangle, not the form.
        Dim ClientSize As New SizeRect

        ClientSize.left = 0
        ClientSize.top = 0
        ClientSize.Width = picZoom.Width
        ClientSize.Height = picZoom.Height

        Dim sourceRC As SizeRect
        ' Screen coordinates; when the drag ends these fields hold the last tick's point and
        ' color.
        txtX.Text = Cursor.Position.X
        txtY.Text = Cursor.Position.Y
        UpdateCurColor()
        ' The size of the source rectangle is relative to the zoom scale.
        ' In this code we round down to the nearest integer value to ensure
        ' that the source values passed to StretchBlt are all integers.
        sourceRC.left = Cursor.Position.X - Int(ClientSize.Width / 2 / zoomScale)
        sourceRC.top = Cursor.Position.Y - Int(ClientSize.Height / 2 / zoomScale)
        sourceRC.Width = Int(ClientSize.Width / zoomScale)
        sourceRC.Height = Int(ClientSize.Height / zoomScale)

        ' With picZoom at 179 by 158 and zoomScale 20, the source is 8 by 7 pixels, offset 4 and 3
        ' from the cursor, which scales to 160 by 140. Both fall short, so one more source column
        ' and row is taken and the target becomes 180 by 160, just past the box edge.
        TargetWidth = Int(CLng((sourceRC.Width) * zoomScale))
        ' Verify that the target is within the width of the PictureBox.
        If TargetWidth > ClientSize.Width Then
            ClientSize.Width = TargetWidth
        ElseIf TargetWidth < ClientSize.Width Then
            ' If the target is smaller than the PictureBox, we might need to 
            ' increase its size for the row of xsource pixels in the source
            ' to fit in the height of the target.
            sourceRC.Width = sourceRC.Width + 1
            ClientSize.Width = TargetWidth + zoomScale
        End If

        TargetWidth = Int(CLng((sourceRC.Height) * zoomScale))
        ' Verify that the target is within the height of the PictureBox.
        If TargetWidth > ClientSize.Height Then
            ClientSize.Height = TargetWidth
        ElseIf TargetWidth < ClientSize.Height Then
            ' If the target is smaller than the PictureBox, we might need to 
            ' increase its size for the row of ysource pixels in the source
            ' to fit in the height of the target.
            sourceRC.Height = sourceRC.Height + 1
            ClientSize.Height = TargetWidth + zoomScale
        End If

        ' Draws straight onto the control's window DC rather than its Image, so a repaint of
        ' picZoom wipes it until the next tick redraws it.
        h1 = GetWindowDC(picZoom.Handle)
        Ticket = StretchBlt(h1, ClientSize.left, ClientSize.top, ClientSize.Width, ClientSize.Height, mDC, sourceRC.left, sourceRC.top, sourceRC.Width, sourceRC.Height, TernaryRasterOperations.SRCCOPY)
        ' Clean up the old DC to avoid exhausting resources
        Ticket = ReleaseDC(hDcPopup, mDC)
        ReleaseDC(picZoom.Handle, h1)
        ' The grid must follow StretchBlt, or the copied pixels would cover it.
        DrawGrid()
    End Sub

    ''' <summary>
    ''' Returns a brush handle the caller owns and must delete; DrawGrid does so after selecting it
    ''' back out.
    ''' </summary>
    Private Function CreateCheckeredBrush(ByVal hDC As Long, ByVal lColor1 As Long, ByVal lColor2 As Long) As Long
        Dim hdcMem As Long
        Dim hbmPattern As Long, hbmTemp As Long
        Dim x As Long, y As Long, i As Long

        ' Negative values are taken as system colors with the index in the low byte, e.g.
        ' &H80000005 reads GetSysColor(5).
        If (lColor1 < 0) Then lColor1 = GetSysColor(lColor1 And &HFF)
        If (lColor2 < 0) Then lColor2 = GetSysColor(lColor2 And &HFF)
        hdcMem = CreateCompatibleDC(hDC)
        hbmPattern = CreateCompatibleBitmap(hDC, 8, 8)
        hbmTemp = SelectObject(hdcMem, hbmPattern)
        ' Fills the 8 by 8 bitmap pixel by pixel in alternating colors, so 1-pixel lines painted
        ' with this brush alternate the two colors along their length.
        For y = 0 To 6 Step 2
            For x = 0 To 6 Step 2
                i = SetPixelV(hdcMem, x, y, lColor1)
                i = SetPixelV(hdcMem, x + 1, y, lColor2)
                i = SetPixelV(hdcMem, x, y + 1, lColor2)
                i = SetPixelV(hdcMem, x + 1, y + 1, lColor1)
            Next x
        Next y
        ' The bitmap is selected out before the brush is made and the bitmap deleted, since a
        ' bitmap still selected into a DC cannot be deleted.
        hbmPattern = SelectObject(hdcMem, hbmTemp)
        CreateCheckeredBrush = CreatePatternBrush(hbmPattern)
        i = DeleteDC(hdcMem)
        i = DeleteObject(hbmPattern)
    End Function

    Private Sub DrawGrid()
        '==================================================================
        ' Draws a pixel grid and a crosshair over the zoomed image in the 
        ' PictureBox.
        '==================================================================
        Dim x As Single
        Dim y As Single
        Dim ZoomScale As Integer = 20
        Dim hBrush As Long
        Dim lTemp As Long
        Dim h1 As IntPtr
        Dim Ticket As Long
        Dim w As Integer
        Dim h As Integer

        h1 = GetWindowDC(picZoom.Handle)

        If (ZoomScale < 3) Then Exit Sub
        ' Draw checkered lines to highlight each pixel expanded in 
        ' the PictureBox. 
        hBrush = CreateCheckeredBrush(h1, &H808080, &HC0C0C0)
        ' PatBlt paints with the brush selected in the DC; the old brush is kept in lTemp and
        ' restored before the new one is deleted.
        lTemp = SelectObject(h1, hBrush)

        ' Draw vertical lines.
        w = picZoom.Width
        h = picZoom.Height
        For x = 0 To w Step ZoomScale
            Ticket = PatBlt(h1, Int(x), 0, 1, h, TernaryRasterOperations.PATCOPY)
        Next x

        ' Draw horizontal lines.
        For y = 0 To h Step ZoomScale
            Ticket = PatBlt(h1, 0, Int(y), w, 1, TernaryRasterOperations.PATCOPY)
        Next y

        ' Draw the crosshair.
        PatBlt(h1, h / 2 + 1, (h / 2) - ZoomScale, ZoomScale, 3, TernaryRasterOperations.PATINVERT)

        ' With h = 158 the two bars sit at (80, 59) and (80, 79), each 20 wide and 3 high, over
        ' the grid lines above and below the cell at column 80, row 60. With source offsets of 4
        ' and 3, that cell is the pixel under the cursor. PATINVERT XORs the brush into the image,
        ' so the bars show over any color.
        PatBlt(h1, h / 2 + 1, h / 2, ZoomScale, 3, TernaryRasterOperations.PATINVERT)

        hBrush = SelectObject(h1, lTemp)
        Ticket = DeleteObject(hBrush)
        ReleaseDC(picZoom.Handle, h1)

    End Sub
#End Region

    Sub UpdateCurColor()
        Dim curr As IntPtr
        Dim col As Integer = 0
        ' GetDC(0) is the whole-screen DC, matching the screen coordinates from Cursor.Position.
        curr = GetDC(0)
        col = GetPixel(curr, Cursor.Position.X, Cursor.Position.Y)
        ReleaseDC(IntPtr.Zero, curr)
        ' GetPixel returns a COLORREF laid out as 0x00BBGGRR, shown here in decimal: pure red is
        ' 255 and pure blue is 16711680.
        TextBox2.Text = col
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        DoZoom()
    End Sub

End Class
