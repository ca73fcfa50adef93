' Stand-in for the MXingtopdf image-to-PDF converter, a Windows library that this machine lacks.
' ConvertImgToPDF writes each image of ImgFile (one file, or several separated by ";") on a page of its own
' size, through the NuGet package PDFsharp.
Namespace Global.MXingtopdf
    Friend Class MXpdfutil
        Public Sub ConvertImgToPDF(ByVal ImgFile As String, ByVal PDFfile As String)
            Dim doc As New PdfSharp.Pdf.PdfDocument()
            For Each mImage As String In ImgFile.Split(";"c)
                Using img As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromFile(mImage)
                    Dim page As PdfSharp.Pdf.PdfPage = doc.AddPage()
                    page.Width = PdfSharp.Drawing.XUnit.FromPoint(img.PointWidth)
                    page.Height = PdfSharp.Drawing.XUnit.FromPoint(img.PointHeight)
                    Using gfx As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                        gfx.DrawImage(img, 0, 0, img.PointWidth, img.PointHeight)
                    End Using
                End Using
            Next
            doc.Save(PDFfile)
        End Sub
    End Class
End Namespace
