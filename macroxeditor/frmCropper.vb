Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' Shows one screen's shot; the user drags a rectangle and the cut is saved as a PNG in myResFolder.
''' Escape closes without a file.
''' </summary>
Public Class frmCropper
    Inherits Form

    Public myResFolder As String = ""
    Public Event CloseAll(ByVal fName As String)
    Friend WithEvents PictureBox1 As New PictureBox
    Private StartPoint As Point
    Private Cut As Rectangle = Rectangle.Empty
    Private Dragging As Boolean = False

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        TopMost = True
        KeyPreview = True
        Cursor = Cursors.Cross
        PictureBox1.Dock = DockStyle.Fill
        Controls.Add(PictureBox1)
    End Sub

    Private Sub frmCropper_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Mono's PictureBox shows no 24-bit image (the screen shot is one): it shows a 32-bit copy.
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image = New Bitmap(PictureBox1.Image)
    End Sub

    Private Sub frmCropper_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseDown
        StartPoint = e.Location
        Cut = Rectangle.Empty
        Dragging = True
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseMove
        If Not Dragging Then Exit Sub
        Cut = Rectangle.FromLTRB(Math.Min(StartPoint.X, e.X), Math.Min(StartPoint.Y, e.Y), Math.Max(StartPoint.X, e.X), Math.Max(StartPoint.Y, e.Y))
        PictureBox1.Invalidate()
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBox1.Paint
        If Dragging AndAlso Cut.Width > 0 Then e.Graphics.DrawRectangle(Pens.Red, Cut)
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles PictureBox1.MouseUp
        Dragging = False
        If Cut.Width > 0 AndAlso Cut.Height > 0 Then SaveCut(Cut)
    End Sub

    ''' <summary>Saves the part rect of the shot as a PNG in myResFolder and raises CloseAll with its path.</summary>
    Public Sub SaveCut(ByVal rect As Rectangle)
        If Not Directory.Exists(myResFolder) Then Directory.CreateDirectory(myResFolder)
        Dim fName As String = Path.Combine(myResFolder, "crop_" & Date.Now.ToString("yyyyMMdd_HHmmss_fff") & ".png")
        Using bmp As Bitmap = DirectCast(PictureBox1.Image, Bitmap).Clone(Rectangle.Intersect(rect, New Rectangle(Point.Empty, PictureBox1.Image.Size)), PixelFormat.Format24bppRgb),
              fs As New FileStream(fName, FileMode.Create)
            bmp.Save(fs, ImageFormat.Png)
        End Using
        RaiseEvent CloseAll(fName)
    End Sub
End Class
