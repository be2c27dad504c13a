' Stand-in for GrapeCity.ActiveReports (commercial report renderer, not served): only what
' frmLbxPrint and frmARPPrint call. A page records images and texts at positions in inches;
' PrintExtension.Print stands in for the printer and writes each page as an 8.5 x 11 inch PNG
' into the Prints folder beside the program: report_<timestamp>_page001.png, page002, ...
Imports System.Collections.Generic
Imports System.Drawing
Imports System.IO

Namespace GrapeCity.ActiveReports
    Public Class SectionReport
        Implements IDisposable
        Public ReadOnly Property Document As New Global.GrapeCity.ActiveReports.Document.SectionDocument
        Public Sub Dispose() Implements IDisposable.Dispose
            Document.Dispose()
        End Sub
    End Class

    Public Module PrintExtension
        <System.Runtime.CompilerServices.Extension>
        Public Function Print(document As Global.GrapeCity.ActiveReports.Document.SectionDocument, showPrintDialog As Boolean, showPrintProgressDialog As Boolean, usePrintingThread As Boolean) As Boolean
            Dim folder = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Prints")
            Directory.CreateDirectory(folder)
            Dim prefix = Path.Combine(folder, "report_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff"))
            Dim n = 1, run = prefix
            While File.Exists(run & "_page001.png")
                n += 1 : run = prefix & "_" & n
            End While
            For i = 0 To document.Pages.Count - 1
                Using bmp = document.Pages(i).Render()
                    bmp.Save(run & "_page" & (i + 1).ToString("000") & ".png", Imaging.ImageFormat.Png)
                End Using
            Next
            Return True
        End Function
    End Module
End Namespace

Namespace GrapeCity.ActiveReports.Document
    Public Class SectionDocument
        Implements IDisposable
        Public ReadOnly Property Pages As New List(Of Section.Page)
        Public Sub Dispose() Implements IDisposable.Dispose
            For Each p In Pages : p.Dispose() : Next
            Pages.Clear()
        End Sub
    End Class
End Namespace

Namespace GrapeCity.ActiveReports.Document.Section
    Public Class Page
        Implements IDisposable
        Const Dpi As Integer = 100
        ' Images are kept as PNG bytes scaled to their rectangle at Dpi, so a long run stays small.
        Private ReadOnly images As New List(Of KeyValuePair(Of RectangleF, Byte()))
        Private ReadOnly texts As New List(Of KeyValuePair(Of RectangleF, String))

        Public Sub DrawImage(image As Image, x As Single, y As Single, width As Single, height As Single)
            Using bmp As New Bitmap(Math.Max(1, CInt(width * Dpi)), Math.Max(1, CInt(height * Dpi))), g = Graphics.FromImage(bmp), ms As New MemoryStream
                g.DrawImage(image, 0, 0, bmp.Width, bmp.Height)
                bmp.Save(ms, Imaging.ImageFormat.Png)
                images.Add(New KeyValuePair(Of RectangleF, Byte())(New RectangleF(x, y, width, height), ms.ToArray()))
            End Using
        End Sub

        Public Sub DrawText(text As String, x As Single, y As Single, width As Single, height As Single)
            texts.Add(New KeyValuePair(Of RectangleF, String)(New RectangleF(x, y, width, height), text))
        End Sub

        ' Draws the page, 8.5 x 11 inches at Dpi on white; each text fills its rectangle's height,
        ' or less where that is needed to fit its width on one line.
        Friend Function Render() As Bitmap
            Dim bmp As New Bitmap(CInt(8.5 * Dpi), 11 * Dpi)
            bmp.SetResolution(Dpi, Dpi)
            Using g = Graphics.FromImage(bmp), sf As New StringFormat(StringFormatFlags.NoWrap)
                g.Clear(Color.White)
                For Each it In images
                    Using ms As New MemoryStream(it.Value), img = Image.FromStream(ms)
                        g.DrawImage(img, Px(it.Key))
                    End Using
                Next
                For Each it In texts
                    Dim r = Px(it.Key), size = r.Height / 1.2F
                    Using f As New Font("Arial", size, GraphicsUnit.Pixel)
                        Dim w = g.MeasureString(it.Value, f).Width
                        If w > r.Width Then size *= 0.9F * r.Width / w
                    End Using
                    Using f As New Font("Arial", size, GraphicsUnit.Pixel)
                        g.DrawString(it.Value, f, Brushes.Black, r, sf)
                    End Using
                Next
            End Using
            Return bmp
        End Function

        Private Shared Function Px(r As RectangleF) As RectangleF
            Return New RectangleF(r.X * Dpi, r.Y * Dpi, r.Width * Dpi, r.Height * Dpi)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            images.Clear()
            texts.Clear()
        End Sub
    End Class
End Namespace
