' Stand-in for Viscomsoft.Net.ImageViewer (commercial image viewer control, not served): a UserControl
' that shows an image file, zooms, rotates, lets the user drag a zoomed image, and "prints" the shown
' image as a PNG file into the folder Prints beside the executing program (printing is a device).
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Windows.Forms

Namespace Viscomsoft.Net.ImageViewer

    ' The value the program's clear routines set: the whole image fitted in the window.
    Public Enum ImageView
        BestFit = 0
    End Enum

    Public Class ImageViewer
        Inherits UserControl

        ' View values, as the callers use them: 0 whole image fitted, 3 = 50%, 6 = 150%, 7 = 200%,
        ' 9 = ViewSize percent (100 by default), 10 = fit to width. frmImage's 100/150/200 % items set
        ' Percent/Height/Width.
        Public Enum ViewStyle
            AutoZoom = 0
            Height = 6
            Width = 7
            Percent = 9
        End Enum
        ' None/NORMAL: no mouse action; PAN/Drag (1): drag the image to scroll it.
        Public Enum MouseTrackModeType
            None = 0
            NORMAL = 0
            PAN = 1
            Drag = 1
        End Enum
        Public Enum HorAlignType
            Left
        End Enum
        Public Enum VerAlignType
            Top
        End Enum
        Public Enum TiffMode
            LZW
        End Enum

        ' Stored only.
        Public LicenseKey, PrinterName, PrinterFileName As String
        Public PrintColCount, PrintRowCount, PrintStartPage, PrintEndPage, PrintMarginX, PrintMarginY, PrintSpaceX, PrintSpaceY, JPEGQuality, Xdpi, Ydpi As Integer
        Public PrintOutline, PrintShowDialog, PrintStretch, ShowImage, ShowText As Boolean
        Public PrintHorzAlign As HorAlignType
        Public PrintVertAlign As VerAlignType
        Public TIFCompression As TiffMode
        Public BgColor As Color
        Public MouseTrackMode As MouseTrackModeType

        ' Follow the loaded image.
        Public FileName As String
        Public IsLoadImage As Boolean
        Public FileWith, FileHeight As Integer

        Private img As Bitmap
        Private mView As ViewStyle
        Private mViewSize As Integer = 100
        Private dragFrom As Point, dragScroll As Point, dragging As Boolean

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public Property View As ViewStyle
            Get
                Return mView
            End Get
            Set(value As ViewStyle)
                mView = value
                Zoom()
            End Set
        End Property

        Public Property ViewSize As Integer
            Get
                Return mViewSize
            End Get
            Set(value As Integer)
                mViewSize = value
                Zoom()
            End Set
        End Property

        ' Shows the file ("" or Nothing clears). Read into memory so the file is not locked.
        Public Sub LoadImage(file As String)
            If img IsNot Nothing Then img.Dispose()
            img = Nothing
            FileName = file
            IsLoadImage = False
            FileWith = 0
            FileHeight = 0
            If Not String.IsNullOrEmpty(file) Then
                If Path.DirectorySeparatorChar = "/"c Then file = file.Replace("\", "/")
                Using ms As New MemoryStream(System.IO.File.ReadAllBytes(file)), src As Image = Image.FromStream(ms)
                    img = New Bitmap(src)
                End Using
                IsLoadImage = True
                FileWith = img.Width
                FileHeight = img.Height
            End If
            Zoom()
        End Sub

        ' Turns the shown image a quarter turn clockwise.
        Public Sub Rotate90()
            If img Is Nothing Then Return
            img.RotateFlip(RotateFlipType.Rotate90FlipNone)
            FileWith = img.Width
            FileHeight = img.Height
            Zoom()
        End Sub

        ' Writes the shown image to Prints\image_<time>.png beside the program; returns the file written.
        Public Function PrintImage() As String
            If img Is Nothing Then Return Nothing
            Dim dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Prints")
            Directory.CreateDirectory(dir)
            Dim name = Path.Combine(dir, "image_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff"))
            Dim f = name & ".png", n = 1
            While System.IO.File.Exists(f)
                n += 1
                f = name & "_" & n & ".png"
            End While
            img.Save(f, Imaging.ImageFormat.Png)
            Return f
        End Function

        ' The inside of the border; Mono's ClientSize does not leave out the scroll bars, so they are counted here.
        Private Function Area() As Size
            Dim b = If(BorderStyle = BorderStyle.FixedSingle, 1, If(BorderStyle = BorderStyle.Fixed3D, SystemInformation.Border3DSize.Width, 0))
            Return New Size(Width - 2 * b, Height - 2 * b)
        End Function

        Private Function Factor() As Single
            Dim a = Area()
            Select Case CInt(mView)
                Case 0 : Return Math.Min(a.Width / img.Width, a.Height / img.Height)
                Case 3 : Return 0.5F
                Case 6 : Return 1.5F
                Case 7 : Return 2.0F
                Case 10
                    Dim s = a.Width / img.Width
                    If img.Height * s > a.Height Then s = (a.Width - SystemInformation.VerticalScrollBarWidth) / img.Width
                    Return s
                Case Else : Return mViewSize / 100.0F
            End Select
        End Function

        Private Function Shown() As Rectangle
            Dim s = Factor(), a = Area()
            Dim sz As New Size(Math.Max(1, CInt(img.Width * s)), Math.Max(1, CInt(img.Height * s)))
            If sz.Height > a.Height Then a.Width -= SystemInformation.VerticalScrollBarWidth
            If sz.Width > a.Width Then a.Height -= SystemInformation.HorizontalScrollBarHeight
            Return New Rectangle(AutoScrollPosition.X + Math.Max(0, (a.Width - sz.Width) \ 2),
                                 AutoScrollPosition.Y + Math.Max(0, (a.Height - sz.Height) \ 2), sz.Width, sz.Height)
        End Function

        Private Sub Zoom()
            AutoScrollMinSize = If(img Is Nothing, Size.Empty, Shown().Size)
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If img IsNot Nothing AndAlso (mView = 0 OrElse mView = 10) Then Zoom()
        End Sub

        Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
            If img Is Nothing Then MyBase.OnPaintBackground(e) Else e.Graphics.Clear(BackColor)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If img Is Nothing Then Return
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
            e.Graphics.DrawImage(img, Shown())
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            dragging = MouseTrackMode = MouseTrackModeType.PAN AndAlso e.Button = MouseButtons.Left
            dragFrom = e.Location
            dragScroll = New Point(-AutoScrollPosition.X, -AutoScrollPosition.Y)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Cursor = If(MouseTrackMode = MouseTrackModeType.PAN AndAlso img IsNot Nothing, Cursors.Hand, Cursors.Default)
            If dragging AndAlso e.Button = MouseButtons.Left Then
                AutoScrollPosition = New Point(dragScroll.X - e.X + dragFrom.X, dragScroll.Y - e.Y + dragFrom.Y)
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            dragging = False
        End Sub
    End Class
End Namespace
