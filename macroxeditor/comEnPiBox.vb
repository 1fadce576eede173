Imports System.Drawing.Drawing2D
Public Class comEnPiBox
    Inherits System.Windows.Forms.UserControl
    ' Members marked ReadOnly must be initialized either at 
    ' declaration or in a constructor; they are read-only at run time.
    Public ReadOnly InstanceID As Integer

    ' Members marked Shared keep their values across all instances
    ' of their class.  There is only one copy of a Shared member.

    Private Shared NextInstanceID As Integer = 0
    Private Shared ClassInstanceCount As Long = 0

    ' This constructor runs for each instance of this class 
    ' that is built from it.  
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'initialize with the current value of the static
        ' NextInstanceID field, then increment it.
        InstanceID = NextInstanceID
        ' IDs are never reused, and the count only ever increases.
        NextInstanceID += 1

        ' increment the total count of instances of this class
        ClassInstanceCount += 1

        Dim startGraph As Graphics = PictureBox1.CreateGraphics()
        ' The width of 3 matches the Middle menu entry.
        Dim dashPen As New Pen(Color.FromArgb(255, 0, 0, 0), 3)
        Dim solidPen As New Pen(Color.FromArgb(255, 0, 0, 0), 3)
        Dim emptyRect As New Rectangle(0, 0, 0, 0)
        dashPen.DashStyle = DashStyle.Dash
        SelRect = emptyRect
        PreGraph = startGraph
        PenDash = dashPen
        PenSolid = solidPen
    End Sub

    ' Each class instance can access but not "own" any Shared 
    ' member, so Shared members can be accessed by class name, 
    ' not only within the class, but also publicly, outside the
    ' class.

    Public Shared ReadOnly Property InstanceCount() As Long
        Get
            Return ClassInstanceCount
        End Get
    End Property

#Region " Windows Form Designer generated code "

#End Region

    Private iStartPos As Point
    Private iEndPos As Point

    Private OriginalImage As Bitmap
    Private SelectedImage As Bitmap

    Private ShowHeight As Double
    Private ShowWidth As Double

    Private PreGraph As Graphics

    Private PenDash As Pen
    Private PenSolid As Pen

    Public Property SourceImage() As Bitmap
        Get
            Return OriginalImage
        End Get
        Set(ByVal Value As Bitmap)
            OriginalImage = Value
            ShowHeight = PictureBox1.Height
            ShowWidth = PictureBox1.Width
            Dim Buffer As Bitmap
            ' The preview is stretched to the PictureBox size, so the original aspect ratio is not
            ' kept.
            Buffer = FormPreview(OriginalImage, PictureBox1.Height, PictureBox1.Width)
            Me.PictureBox1.Image = Buffer
        End Set
    End Property

    Public ReadOnly Property SelectArea() As Bitmap
        Get
            Return SelectedImage
        End Get
    End Property

    Private Function FormPreview(ByRef srcBMP As Bitmap, ByVal expHeight As Integer, ByVal expWidth As Integer) As Bitmap
        Dim DesBMP As New Bitmap(expWidth, expHeight)
        Dim DesGRH As Graphics
        DesGRH = Graphics.FromImage(DesBMP)
        ' With no image, Nothing is returned and PreGraph keeps its previous target.
        If srcBMP Is Nothing Then Return Nothing

        DesGRH.DrawImage(srcBMP, 0, 0, DesBMP.Width + 1, DesBMP.Height + 1)
        ' Later box drawing lands on this fresh preview bitmap. Redrawing from the original
        ' therefore erases any earlier box.
        If PreGraph IsNot Nothing Then PreGraph.Dispose()
        PreGraph = DesGRH
        Return DesBMP
    End Function

    ''' <summary>
    ''' Rounds half up: 2.5 gives 3, 2.4 gives 2, and -2.5 gives -2.
    ''' </summary>
    Private Function d2i(ByVal d As Double) As Integer
        Dim Buffer As Decimal
        d2i = Int(d)
        Buffer = d - d2i
        If Buffer >= 0.5 Then d2i = d2i + 1
    End Function

    Dim SelRect As Rectangle
    Dim bufferrec As Rectangle

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(pe)
        Draw()
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = MouseButtons.Left Then
            iStartPos.X = e.X
            iStartPos.Y = e.Y
        ElseIf e.Button = MouseButtons.Right Then
            ' The menu opens at the last drag end, not at the right-click point.
            Menu_Popup.Show(PictureBox1, iEndPos)
        ElseIf e.Button = MouseButtons.Left Then
            iEndPos.X = e.X
            iEndPos.Y = e.Y
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        iEndPos.X = e.X
        iEndPos.Y = e.Y
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        ' Redraws only while the left button is held.
        If e.Button = MouseButtons.Left Then
            iEndPos.X = e.X
            iEndPos.Y = e.Y
            Draw()
        End If
    End Sub

    Private Sub Draw()
        Dim Buffer As Bitmap
        ' The preview must be rebuilt before DrawSelRect so the box is drawn on the bitmap now
        ' shown.
        Buffer = FormPreview(OriginalImage, PictureBox1.Height, PictureBox1.Width)
        Dim OldImage As Image = PictureBox1.Image
        PictureBox1.Image = Buffer
        If OldImage IsNot Nothing Then OldImage.Dispose()
        DrawSelRect()
    End Sub

    Private Sub DrawSelRect()
        SelRect.Location = iStartPos
        ' A click without a drag, or Clear Mark, makes start equal end, so no box is drawn and
        ' none is left to confirm.
        If iEndPos.X = iStartPos.X And iEndPos.Y = iStartPos.Y Then
            SelRect.Size = Size.Empty
            Exit Sub
        End If
        ' Moves the location to the top-left corner for any drag direction. Start (50,40) with end
        ' (20,10) gives location (20,10).
        If iStartPos.X > iEndPos.X Or iStartPos.Y > iEndPos.Y Then
            If iStartPos.X > iEndPos.X And iStartPos.Y > iEndPos.Y Then
                SelRect.Location = iEndPos
            ElseIf iStartPos.X < iEndPos.X And iStartPos.Y > iEndPos.Y Then
                SelRect.X = iStartPos.X
                SelRect.Y = iEndPos.Y
            Else
                SelRect.X = iEndPos.X
                SelRect.Y = iStartPos.Y
            End If
        End If
        bufferrec = SelRect
        SelRect.Height = Math.Abs(iEndPos.Y - iStartPos.Y)
        SelRect.Width = Math.Abs(iEndPos.X - iStartPos.X)
        ' Boxes 10 pixels or smaller on a side are not drawn, but SelRect keeps their size, so
        ' they can still be confirmed.
        If SelRect.Height > 10 And SelRect.Width > 10 Then
            PreGraph.DrawRectangle(PenDash, SelRect)
        End If
    End Sub

    Private Sub MarkWide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkWide.Click
        PenDash.Width = 6
        PenSolid.Width = 6
        MarkWide.Checked = True
        MarkMid.Checked = False
        MarkThin.Checked = False
        Draw()
    End Sub

    Private Sub MarkMid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkMid.Click
        PenDash.Width = 3
        PenSolid.Width = 3
        MarkWide.Checked = False
        MarkMid.Checked = True
        MarkThin.Checked = False
        Draw()
    End Sub

    Private Sub MarkThin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkThin.Click
        PenDash.Width = 1
        PenSolid.Width = 1
        MarkWide.Checked = False
        MarkMid.Checked = False
        MarkThin.Checked = True
        Draw()
    End Sub

    Private Sub MarkRed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkRed.Click
        PenDash.Color = Color.Red
        MarkRed.Checked = True
        MarkWhite.Checked = False
        MarkBlack.Checked = False
        Draw()
    End Sub

    Private Sub MarkWhite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkWhite.Click
        PenDash.Color = Color.White
        MarkRed.Checked = False
        MarkWhite.Checked = True
        MarkBlack.Checked = False
        Draw()
    End Sub

    Private Sub MarkBlack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MarkBlack.Click
        PenDash.Color = Color.Black
        MarkRed.Checked = False
        MarkWhite.Checked = False
        MarkBlack.Checked = True
        Draw()
    End Sub

    Private Sub ClearMark_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearMark.Click
        iEndPos.X = iStartPos.X
        iEndPos.Y = iStartPos.Y
        Draw()
    End Sub

    ''' <summary>
    ''' Maps the box from preview pixels to full-size pixels. Xscale holds the height ratio and
    ''' scales vertical values; Yscale holds the width ratio. With a 1140x710 original and a 114x71
    ''' preview, both ratios are 10, so a box at (5,3) sized 20x12 copies 200x120 pixels from
    ''' (50,30).
    ''' </summary>
    Private Function SelectedArea()
        Dim W_Height As Double = OriginalImage.Height
        Dim W_Width As Double = OriginalImage.Width
        Dim Xscale As Double = W_Height / PictureBox1.Height
        Dim Yscale As Double = W_Width / PictureBox1.Width
        Dim ymin As Double = Xscale * (SelRect.Top)
        Dim xmin As Double = Yscale * (SelRect.Left)
        W_Height = Xscale * (SelRect.Size.Height)
        W_Width = Yscale * (SelRect.Size.Width)
        Dim ih As Integer = d2i(W_Height)
        Dim iw As Integer = d2i(W_Width)
        Dim iymin As Integer = d2i(ymin)
        Dim ixmin As Integer = d2i(xmin)
        ' The box is cut to the image: a drag that ends outside the control, or rounding at the
        ' edge, reaches past it.
        Dim Cut As Rectangle = Rectangle.Intersect(New Rectangle(ixmin, iymin, iw, ih), New Rectangle(Point.Empty, OriginalImage.Size))
        ixmin = Cut.X : iymin = Cut.Y : iw = Cut.Width : ih = Cut.Height
        Dim CropImg As New Bitmap(iw, ih)
        For js As Integer = 0 To ih - 1 Step 1
            For is1 As Integer = 0 To iw - 1 Step 1
                CropImg.SetPixel(is1, js, OriginalImage.GetPixel(ixmin + is1, iymin + js))
            Next
        Next

        SelectedImage = CropImg
    End Function

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        If SelRect.Size.Height = 0 Or SelRect.Size.Width = 0 Then Exit Sub
        Dim buuf
        buuf = SelectedArea()
    End Sub

    Private Sub ConfirmSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConfirmSelection.Click
        ' A zero height or width skips the copy, and SelectArea keeps its earlier result.
        If SelRect.Size.Height = 0 Or SelRect.Size.Width = 0 Then Exit Sub
        Dim buuf
        buuf = SelectedArea()
    End Sub

End Class
