' Turns drawing data into image files in an imgpreview folder under the application base
' directory. mxRegen resets the record set and walks EntityCollection in order, looking up each
' entity's layer colour and line type and passing its geometry to a Transf_ routine; INSERT
' entities are expanded into their block's entities, each first run through the insert's transform
' matrix. mxRedrawGraphics and mxRedraw read the mxrecset records, fit the drawing extents into a
' bitmap of mxExportImageWidth by mxExportImageHeight pixels, and draw lines, arcs, circles,
' ellipse arcs and text in black. mxRedrawGraphics first paints the overlay images, text and lines
' of EntityCollectionGR and can write EMF, GIF, PNG or PDF with thumbnails, while mxRedraw always
' writes an EMF and a PDF. mxRedrawGraphics appends failures to _mxErrors as "[tag]message|"
' entries, while the other two methods drop errors silently.
Option Strict Off
Option Explicit On
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Partial Public Class MAXPAD10


    ''' <summary>
    ''' Renders the overlays and the mxrecset entities onto one bitmap and saves it in the format
    ''' chosen by OutputType, adding a thumbnail when CreateThumbnailImage is True for EMF, GIF and
    ''' PNG only.
    ''' </summary>
    Sub mxRedrawGraphics(ByVal OutputType As GraphicsOutputType, ByVal CreateThumbnailImage As Boolean)
        Dim bm As Bitmap
        Dim PathImpPrev As String

        Dim i As Integer
        Dim IMgW As Single
        Dim AcadColor As Color

        Dim Anw As Double
        Dim MajorAxis As Double
        Dim MajorAxis2 As Double
        Dim DrawRect As RECT
        Dim ViewerSz, XactView, DrawSz As Size
        Dim LineX1, LineY1, LineX2, LineY2 As Single
        Dim Pen1 As Pen
        Dim UpperBound As Long
        Dim wd, ht As Single
        Dim sx, sy As Object
        Dim strPath As String
        Dim stPath As String
        Dim stStr As String
        Dim CustomFont As Font
        Dim TH As Single
        Dim CustomPen As Pen
        Dim HtxtOrg, VtxtOrg As Single
        Dim ThumbSize As Image
        Dim sngResult As Single

        bm = New Bitmap(mxExportImageWidth, mxExportImageHeight)
        Dim gr As Graphics = Graphics.FromImage(bm)
        sngResult = bm.Width / bm.Height

        ' Thumbnail size comes from separate export settings and is only used by GetThumbnailImage
        ' below.
        XactView.Width = mxExportThumImageWidth
        XactView.Height = mxExportThumImageHeight

        Try
            gr.Clear(Color.White)
            gr.SmoothingMode = Drawing2D.SmoothingMode.Default
            gr.CompositingQuality = Drawing2D.CompositingQuality.GammaCorrected

        Catch exs As Exception
            ' Errors accumulate in _mxErrors as "[tag]message|" entries, so a caller can split on
            ' "|" to read each one.
            _mxErrors = _mxErrors + "[mxRedrawGraphics]" & exs.Message & "|"
            Return
        End Try

        Try
            ' Each overlay loop starts at index 1, so element 0 is never drawn. A single try wraps
            ' the whole loop, so the first failing item skips the rest of that overlay kind, but
            ' the next kind is still drawn.
            UpperBound = UBound(EntityCollectionGR.GraphicsImages)
            For i = 1 To UpperBound
                Dim bmimg As System.Drawing.Image = EntityCollectionGR.GraphicsImages(i).mxImage
                HtxtOrg = EntityCollectionGR.GraphicsImages(i).mxImageOrgX
                VtxtOrg = EntityCollectionGR.GraphicsImages(i).mxImageOrgY
                IMgW = EntityCollectionGR.GraphicsImages(i).mxImageScale
                ' Overlays are drawn before any transform is set, so their origin and size are
                ' bitmap pixels: a 200x100 image with scale 0.5 covers 100x50 pixels starting at
                ' its origin.
                wd = bmimg.Width * IMgW
                ht = bmimg.Height * IMgW
                gr.DrawImage(bmimg, HtxtOrg, VtxtOrg, wd, ht)
                ' This disposes the image object held in GraphicsImages itself, not a copy, once
                ' it has been drawn.
                bmimg.Dispose()
            Next i
        Catch ex As Exception
            _mxErrors = _mxErrors + "[mxRedrawGraphics-DrawImage]" & ex.Message & "|"
        End Try

        Try
            UpperBound = UBound(EntityCollectionGR.GraphicsText)
            For i = 1 To UpperBound
                stStr = EntityCollectionGR.GraphicsText(i).mxTextString
                CustomFont = EntityCollectionGR.GraphicsText(i).mxFont
                HtxtOrg = EntityCollectionGR.GraphicsText(i).mxTextOrgX
                VtxtOrg = EntityCollectionGR.GraphicsText(i).mxTextOrgY
                gr.DrawString(stStr, CustomFont, Brushes.Black, HtxtOrg, VtxtOrg)
            Next i
        Catch ex As Exception
            _mxErrors = _mxErrors + "[mxRedrawGraphics-DrawImage]" & ex.Message & "|"
        End Try

        Try
            UpperBound = UBound(EntityCollectionGR.GraphicsLine)
            For i = 1 To UpperBound
                TH = EntityCollectionGR.GraphicsLine(i).mTH
                ' Each line gets its own black pen whose width, mTH, is in pixels because no
                ' transform is active yet.
                CustomPen = New Pen(Color.Black, TH)
                LineX1 = EntityCollectionGR.GraphicsLine(i).mxX1
                LineY1 = EntityCollectionGR.GraphicsLine(i).mxY1
                LineX2 = EntityCollectionGR.GraphicsLine(i).mxX2
                LineY2 = EntityCollectionGR.GraphicsLine(i).mxY2
                gr.DrawLine(CustomPen, LineX1, LineY1, LineX2, LineY2)
            Next i
        Catch ex As Exception
            _mxErrors = _mxErrors + "[mxRedrawGraphics-DrawLine]" & ex.Message & "|"
        End Try


        Try
            ' If mxrecset cannot be bounded, the method returns before saving, and the overlays
            ' drawn so far are discarded with it.
            UpperBound = UBound(mxrecset)
        Catch ex As Exception
            _mxErrors = _mxErrors + "[mxRedrawGraphics]" & ex.Message & "|"
            Return
        End Try

        ViewerSz.Width = bm.Width
        ViewerSz.Height = bm.Height

        ' The drawing extents read back from mxGetExtends decide the scale and offset for every
        ' entity drawn below.
        mxGetExtends(DrawRect.Left_mx, DrawRect.Right_mx, DrawRect.Bottom_mx, DrawRect.Top_mx)

        DrawSz.Width = Abs(DrawRect.Right_mx - DrawRect.Left_mx)
        DrawSz.Height = Abs(DrawRect.Top_mx - DrawRect.Bottom_mx)

        ' Fits the drawing into 39/40 of the bitmap on each axis and keeps the smaller factor so
        ' the aspect ratio is preserved. Example: an 800x600 bitmap and a 100x50 drawing give XSF
        ' 780/100 = 7.8 and YSF 585/50 = 11.7, so 7.8 is used on both axes.
        XSF = (ViewerSz.Width - (ViewerSz.Width / 40)) / DrawSz.Width
        YSF = (ViewerSz.Height - (ViewerSz.Height / 40)) / DrawSz.Height
        XSF = IIf(XSF < YSF, XSF, YSF)

        ' Pen widths and font sizes are also scaled from here on, so the 1-unit pen below draws
        ' lines XSF pixels wide.
        gr.ScaleTransform(XSF, XSF)

        ' sx and sy are the leftover margins in drawing units, halved to centre the drawing. With
        ' the example above, sx = (800/7.8 - 100)/2 ≈ 1.28 and sy = (600/7.8 - 50)/2 ≈ 13.46.
        sx = ((ViewerSz.Width / XSF) - DrawSz.Width) / 2
        sy = ((ViewerSz.Height / XSF) - DrawSz.Height) / 2
        ' The translation is prepended to the scale, so it is applied in drawing units: the point
        ' (Left, Bottom) lands at (sx*XSF, sy*XSF) pixels. Y is not flipped, so Bottom_mx is
        ' placed at the top of the image.
        gr.TranslateTransform(-1 * DrawRect.Left_mx + sx, -1 * DrawRect.Bottom_mx + sy)

        Dim aRec As RectangleF = RectangleF.FromLTRB(DrawRect.Left_mx, DrawRect.Top_mx, DrawRect.Right_mx, DrawRect.Bottom_mx)

        AcadColor = Color.Black
        TH = CSng(1)
        Pen1 = New Pen(AcadColor, TH)
        For i = 1 To UpperBound
            MajorAxis = mxrecset(i).code50
            ' Sweep is the negative of the end angle minus the start angle, both in radians, and
            ' is converted to degrees in the DrawArc call.
            MajorAxis2 = -(mxrecset(i).code51 - mxrecset(i).code50)
            Anw = mxrecset(i).code40
            ' Each entity has its own try, so a bad record is logged and the loop moves on to the
            ' next one.
            Try
                Select Case mxrecset(i).code0
                    Case "L"

                        gr.DrawLine(Pen1, CSng(mxrecset(i).code10x), CSng(mxrecset(i).code10y), CSng(mxrecset(i).code11x), CSng(mxrecset(i).code11y))
                    Case "A"

                        ' Draws in the square of side 2*code40 centred on (code10x, code10y).
                        ' Example: code50 = 0 and code51 = PI/2 give a start of 0 degrees and a
                        ' sweep of -90 degrees, which GDI+ sweeps counter-clockwise.
                        gr.DrawArc(Pen1, CSng(mxrecset(i).code10x - Anw), CSng(mxrecset(i).code10y - Anw), CSng(2 * Anw), CSng(2 * Anw), CSng(-180 / PI * MajorAxis), CSng(180 / PI * MajorAxis2))
                    Case "C"

                        ' Circles are arcs of the full 360 degrees around the centre, with code40
                        ' as the radius.
                        gr.DrawArc(Pen1, CSng(mxrecset(i).code10x - mxrecset(i).code40), CSng(mxrecset(i).code10y - mxrecset(i).code40), CSng(2 * mxrecset(i).code40), CSng(2 * mxrecset(i).code40), CSng(0), CSng(360))
                    Case "EX"
                        MajorAxis2 = -(mxrecset(i).code42 - mxrecset(i).code41)

                        ' The bounding box uses code41 as the horizontal half-axis and code42 as
                        ' the vertical half-axis around the centre.
                        gr.DrawArc(Pen1, CSng(mxrecset(i).code10x - mxrecset(i).code41), CSng(mxrecset(i).code10y - mxrecset(i).code42), CSng(2 * mxrecset(i).code41), CSng(2 * mxrecset(i).code42), CSng(-180 / PI * mxrecset(i).code41), CSng(180 / PI * MajorAxis2))

                    Case "T"
                        ' The font size is code40 points before the scale transform, so the text
                        ' grows with XSF like the geometry. The string is placed with its top-left
                        ' corner at (code10x, code10y).
                        CustomFont = New Font("Arial", mxrecset(i).code40, FontStyle.Regular, GraphicsUnit.Point, 0)
                        Dim style1 As StringFormat = New StringFormat
                        style1.Alignment = StringAlignment.Near
                        gr.DrawString(mxrecset(i).code1, CustomFont, Brushes.Black, mxrecset(i).code10x, mxrecset(i).code10y, style1)
                    ' Polyline records are skipped, as are unknown codes.
                    Case "P"
                    Case Else
                End Select
            Catch ex As Exception
                _mxErrors = _mxErrors + "[mxRedrawGraphics-Entities]" & ex.Message & "|"
            End Try
        Next i


        PathImpPrev = System.AppDomain.CurrentDomain.BaseDirectory & "imgpreview/"
        Try
            ' CreateDirectory does nothing if the folder already exists. If it fails, the method
            ' returns without saving, leaving gr and bm undisposed.
            Dim di As IO.DirectoryInfo = IO.Directory.CreateDirectory(PathImpPrev)
        Catch exs As Exception
            _mxErrors = _mxErrors + "[mxRedrawGraphics-CreateDir]" & exs.Message & "|"
            Return
        End Try


        Try
            Select Case OutputType
                Case GraphicsOutputType.ImageEMF
                    strPath = PathImpPrev & mxExportImageName & ".emf"
                    bm.Save(strPath, System.Drawing.Imaging.ImageFormat.Emf)
                    If CreateThumbnailImage = True Then
                        ' The thumbnail is resampled from the finished bitmap, including overlays
                        ' and entities, and is saved with a "Thumb" prefix in the same folder.
                        ThumbSize = bm.GetThumbnailImage(XactView.Width, XactView.Height, Nothing, New System.IntPtr)
                        stPath = PathImpPrev & "Thumb" & mxExportImageName & ".emf"
                        ThumbSize.Save(stPath, System.Drawing.Imaging.ImageFormat.Emf)
                        ThumbSize.Dispose()
                    End If
                Case GraphicsOutputType.ImageGIF
                    strPath = PathImpPrev & mxExportImageName & ".gif"
                    bm.Save(strPath, System.Drawing.Imaging.ImageFormat.Gif)
                    If CreateThumbnailImage = True Then
                        ThumbSize = bm.GetThumbnailImage(XactView.Width, XactView.Height, Nothing, New System.IntPtr)
                        stPath = PathImpPrev & "Thumb" & mxExportImageName & ".gif"
                        ThumbSize.Save(stPath, System.Drawing.Imaging.ImageFormat.Gif)
                        ThumbSize.Dispose()
                    End If
                Case GraphicsOutputType.ImagePNG
                    strPath = PathImpPrev & mxExportImageName & ".png"
                    bm.Save(strPath, System.Drawing.Imaging.ImageFormat.Png)
                    If CreateThumbnailImage = True Then
                        ThumbSize = bm.GetThumbnailImage(XactView.Width, XactView.Height, Nothing, New System.IntPtr)
                        stPath = PathImpPrev & "Thumb" & mxExportImageName & ".png"
                        ThumbSize.Save(stPath, System.Drawing.Imaging.ImageFormat.Png)
                        ThumbSize.Dispose()
                    End If
                Case GraphicsOutputType.PDF
                    ' PDF output goes through an intermediate EMF file of the same base name,
                    ' which SaveImageAsPDF converts and which is then deleted.
                    strPath = PathImpPrev & mxExportImageName & ".emf"
                    bm.Save(strPath, System.Drawing.Imaging.ImageFormat.Emf)
                    stPath = PathImpPrev & mxExportImageName & ".pdf"
                    SaveImageAsPDF(strPath, stPath)
                    DeleteFileFromServer(strPath)


            End Select

            ' Graphics and bitmap are released on both the success and the failure path of the
            ' save.
            gr.Dispose()
            bm.Dispose()

        Catch ex As Exception
            _mxErrors = _mxErrors + "[mxRedrawGraphics-GenerateImage]" & ex.Message & "|"
            gr.Dispose()
            bm.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Draws the mxrecset entities with anti-aliasing onto a fresh bitmap, using the same
    ''' fit-and-centre transform as mxRedrawGraphics, and writes both an EMF and a PDF with the
    ''' export name.
    ''' </summary>
    Sub mxRedraw()
        Dim i As Integer
        Dim AcadColor As Color

        Dim Anw As Double
        Dim MajorAxis As Double
        Dim MajorAxis2 As Double
        Dim bm As Bitmap
        Dim DrawRect As RECT
        Dim ViewerSz, DrawSz As Size
        Dim UB As Integer
        Dim sx, sy As Object
        Dim PathImpPrev As String
        Dim stPath, PdfPath As String
        Dim CustomFont As Font
        Dim rec As RectangleF
        bm = New Bitmap(mxExportImageWidth, mxExportImageHeight)
        Dim gr As Graphics = Graphics.FromImage(bm)


        gr.Clear(Color.FromArgb(255, 255, 255, 255))
        gr.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        gr.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        ' TextContrast accepts 0 to 12; 6 sharpens the anti-aliased text a little more than the
        ' default of 4.
        gr.TextContrast = 6


        ' From here on, any failing statement is skipped and execution carries on with the next
        ' one, so a bad entity or a failed save never stops the method or reports anything.
        On Error Resume Next

        ' If mxrecset is unallocated, UBound fails and is skipped, UB stays 0, and the check below
        ' exits. That check also covers an empty set, since index 0 is never drawn.
        UB = UBound(mxrecset)

        If UB = 0 Then
            Err.Clear()
            Exit Sub
        End If

        ViewerSz.Width = bm.Width
        ViewerSz.Height = bm.Height
        mxGetExtends(DrawRect.Left_mx, DrawRect.Right_mx, DrawRect.Bottom_mx, DrawRect.Top_mx)

        DrawSz.Width = Abs(DrawRect.Right_mx - DrawRect.Left_mx)
        DrawSz.Height = Abs(DrawRect.Top_mx - DrawRect.Bottom_mx)

        ' Same scale as mxRedrawGraphics: 39/40 of the bitmap, the smaller of the two axis
        ' factors, and centring margins in drawing units.
        XSF = (ViewerSz.Width - (ViewerSz.Width / 40)) / DrawSz.Width
        YSF = (ViewerSz.Height - (ViewerSz.Height / 40)) / DrawSz.Height
        XSF = IIf(XSF < YSF, XSF, YSF)

        gr.ScaleTransform(XSF, XSF)

        sx = ((ViewerSz.Width / XSF) - DrawSz.Width) / 2
        sy = ((ViewerSz.Height / XSF) - DrawSz.Height) / 2
        gr.TranslateTransform(-1 * DrawRect.Left_mx + sx, -1 * DrawRect.Bottom_mx + sy)

        rec = RectangleF.FromLTRB(DrawRect.Left_mx, DrawRect.Top_mx, DrawRect.Right_mx, DrawRect.Bottom_mx)

        For i = 1 To UB
            MajorAxis = mxrecset(i).code50
            MajorAxis2 = -(mxrecset(i).code51 - mxrecset(i).code50)

            Anw = mxrecset(i).code40

            AcadColor = Color.Black
            ' A fresh 1-unit black pen is made for each entity. Because of the scale transform, it
            ' draws lines XSF pixels wide.
            Dim Pen1 As New Pen(AcadColor, 1)


            Select Case mxrecset(i).code0

                Case "L"

                    gr.DrawLine(Pen1, CSng(mxrecset(i).code10x), CSng(mxrecset(i).code10y), CSng(mxrecset(i).code11x), CSng(mxrecset(i).code11y))


                Case "A"


                    gr.DrawArc(Pen1, CSng(mxrecset(i).code10x - Anw), CSng(mxrecset(i).code10y - Anw), CSng(2 * Anw), CSng(2 * Anw), CSng(-180 / PI * MajorAxis), CSng(180 / PI * MajorAxis2))


                Case "C"


                    gr.DrawArc(Pen1, CSng(mxrecset(i).code10x - mxrecset(i).code40), CSng(mxrecset(i).code10y - mxrecset(i).code40), CSng(2 * mxrecset(i).code40), CSng(2 * mxrecset(i).code40), CSng(0), CSng(360))


                Case "EX"
                    ' The ellipse sweep uses the difference between the two half-axis values, as
                    ' in mxRedrawGraphics.
                    MajorAxis2 = -(mxrecset(i).code42 - mxrecset(i).code41)

                    gr.DrawArc(Pen1, CSng(mxrecset(i).code10x - mxrecset(i).code41), CSng(mxrecset(i).code10y - mxrecset(i).code42), CSng(2 * mxrecset(i).code41), CSng(2 * mxrecset(i).code42), CSng(-180 / PI * mxrecset(i).code41), CSng(180 / PI * MajorAxis2))
                Case "T"
                    ' The point size of code40 is scaled by XSF along with the geometry.
                    CustomFont = New Font("Arial", mxrecset(i).code40, FontStyle.Regular, GraphicsUnit.Point, 0)
                    Dim style1 As StringFormat = New StringFormat
                    style1.Alignment = StringAlignment.Near
                    gr.DrawString(mxrecset(i).code1, CustomFont, Brushes.Black, mxrecset(i).code10x, mxrecset(i).code10y, style1)
                Case "P"
                    'cancel 11-2010  no needed in html5
                Case Else


            End Select

        Next i
        ' This path has no trailing slash, so "/" is added when each file name is built. The
        ' folder itself is created by mxRedrawGraphics, not here.
        PathImpPrev = System.AppDomain.CurrentDomain.BaseDirectory & "imgpreview"
        stPath = PathImpPrev + "/" + mxExportImageName + ".emf"
        bm.Save(stPath, System.Drawing.Imaging.ImageFormat.Emf)

        PdfPath = PathImpPrev + "/" + mxExportImageName + ".pdf"
        ' Unlike the PDF branch of mxRedrawGraphics, the intermediate EMF is kept next to the PDF.
        SaveImageAsPDF(stPath, PdfPath)
        gr.Dispose()
        bm.Dispose()

    End Sub

    ''' <summary>
    ''' Rebuilds the render data from EntityCollection, looking up each entity's layer attributes
    ''' and passing its geometry, colour, line type and index F to the Transf_ routine for its type.
    ''' </summary>
    Sub mxRegen()
        Dim UB, F, EntityPos, L, LL As Integer
        Dim LineColor As Long
        Dim LayerColor As Integer
        Dim LayerLType As String
        Dim TempEntity As MXentity
        Dim LayerName As String
        Dim LayerReference As Integer

        ' Any runtime error jumps to SignalError, which only exits, so the entities after the
        ' failing one are not processed.
        On Error GoTo SignalError

        mxResetRecordset()

        UB = UBound(EntityCollection)

        ' Layers are reloaded from the "LAYERS" source only when a database name is set; otherwise
        ' mxGetLayer works with the layer data already loaded.
        If mxDatabaseName <> "" Then
            mxReadLayers("LAYERS")      'read all layers
            mxClearLayerCol()           'clear layer table
        End If

        For F = 1 To UB
            EntityPos = F
            ' LayerName is cleared just before the check, so the lookup runs for every entity with
            ' a non-empty layer name. An entity with an empty code8 keeps the colour and line type
            ' of the previous entity.
            LayerName = ""
            If EntityCollection(EntityPos).Entity.code8 <> LayerName Then
                LayerName = UCase(EntityCollection(EntityPos).Entity.code8)
                Call mxGetLayer(LayerName, LayerReference, LayerColor, LayerLType)
                ' The layer colour number is converted to an RGB value once per lookup and shared
                ' by every Transf_ call for this entity.
                LineColor = mxGetRGBcolor(LayerColor, Nothing)
            End If

            Select Case EntityCollection(F).EntityName
                Case "LINE"
                    Call Transf_LINE(EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y,
                    EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y, LineColor, LayerLType, F)
                Case "ARC"
                    Call Transf_ARC(EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code40,
                    EntityCollection(EntityPos).Entity.code50, EntityCollection(EntityPos).Entity.code51, EntityCollection(EntityPos).Entity.code210,
                    LineColor, LayerLType, F)
                Case "CIRCLE"
                    Call Transf_CIRCLE(EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code40,
                    LineColor, LayerLType, F)
                Case "ELLIPSE"
                    Call Transf_ELLIPSE(EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y,
                    EntityCollection(EntityPos).Entity.code40, EntityCollection(EntityPos).Entity.code41, EntityCollection(EntityPos).Entity.code42,
                    EntityCollection(EntityPos).Entity.code210, LineColor, LayerLType, F)
                Case "TEXT"
                    Call Transf_TEXT(EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y,
                    EntityCollection(EntityPos).Entity.code40, EntityCollection(EntityPos).Entity.code1,
                    EntityCollection(EntityPos).Entity.codeFont, LineColor, F)
                ' "PLINE" and "P" go to the same routine, with the vertex data passed as the code1
                ' string and code70.
                Case "PLINE"
                    Call Transf_PLINE(EntityCollection(EntityPos).Entity.code1, EntityCollection(EntityPos).Entity.code70, LineColor, LayerLType, F)
                Case "DIMH"
                    Call Transf_DIMH(EntityCollection(EntityPos).Entity.code1, LineColor, EntityCollection(EntityPos).Entity.code40,
                                    EntityCollection(EntityPos).Entity.code70, EntityCollection(EntityPos).Entity.code71,
                                    EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y,
                                    EntityCollection(EntityPos).Entity.code12x, EntityCollection(EntityPos).Entity.code12y, F)
                Case "DIMV"
                    Call Transf_DIMV(EntityCollection(EntityPos).Entity.code1, LineColor, EntityCollection(EntityPos).Entity.code40,
                                    EntityCollection(EntityPos).Entity.code70, EntityCollection(EntityPos).Entity.code71,
                                    EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y,
                                    EntityCollection(EntityPos).Entity.code12x, EntityCollection(EntityPos).Entity.code12y, F)
                Case "LEADER"
                    Call Transf_LEADER(EntityCollection(EntityPos).Entity.code1, LineColor, EntityCollection(EntityPos).Entity.code40,
                                    EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y, F)
                Case "BALLOON"
                    Call Transf_BALLOON(EntityCollection(EntityPos).Entity.code1, LineColor, EntityCollection(EntityPos).Entity.code40,
                                    EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y, F)
                Case "P"
                    Call Transf_PLINE(EntityCollection(EntityPos).Entity.code1, EntityCollection(EntityPos).Entity.code70, LineColor, LayerLType, F)
                Case "WELD"
                    Call Transf_WELD(EntityCollection(EntityPos).Entity.code1, EntityCollection(EntityPos).Entity.code71, LineColor, EntityCollection(EntityPos).Entity.code40,
                                     EntityCollection(EntityPos).Entity.code10x, EntityCollection(EntityPos).Entity.code10y, EntityCollection(EntityPos).Entity.code11x, EntityCollection(EntityPos).Entity.code11y, F)
                Case Else
            End Select


            ' INSERT has no case in the Select above, so it is handled only here.
            If EntityCollection(F).EntityName = "INSERT" Then
                LL = F

                Dim BlockDBpos As Integer


                ' mxCheckBlock maps the block name and view to an index in BlkDB.
                BlockDBpos = mxCheckBlock(EntityCollection(LL).BlockRecord.BlockName, EntityCollection(LL).BlockRecord.BlockView)


                ' Block entity arrays are read from index 0, unlike EntityCollection, which starts
                ' at 1.
                For L = 0 To UBound(BlkDB(BlockDBpos).Entities)
                    ' Each block entity is moved into drawing space by the insert's TransfMatrix
                    ' before its layer is looked up, so the layer comes from the transformed copy.
                    TempEntity = Transf_ENTITY(BlkDB(BlockDBpos).Entities(L), EntityCollection(LL).BlockRecord.TransfMatrix)
                    LayerName = ""
                    If TempEntity.code8 <> LayerName Then
                        LayerName = UCase(TempEntity.code8)
                        Call mxGetLayer(LayerName, LayerReference, LayerColor, LayerLType)
                        LineColor = mxGetRGBcolor(LayerColor, Nothing)
                    End If

                    ' Block entities are dispatched on their one-letter code0 ("E" for ellipse),
                    ' not on EntityName. Each keeps F, the index of the INSERT, so all of a
                    ' block's pieces share the insert's index.
                    Select Case TempEntity.code0
                        Case "L"
                            Call Transf_LINE(TempEntity.code10x, TempEntity.code10y, TempEntity.code11x, TempEntity.code11y, LineColor, LayerLType, F)
                        Case "A"
                            Call Transf_ARC(TempEntity.code10x, TempEntity.code10y, TempEntity.code40, TempEntity.code50, TempEntity.code51, TempEntity.code210, LineColor, LayerLType, F)
                        Case "C"
                            Call Transf_CIRCLE(TempEntity.code10x, TempEntity.code10y, TempEntity.code40, LineColor, LayerLType, F)
                        Case "E"
                            Call Transf_ELLIPSE(TempEntity.code10x, TempEntity.code10y, TempEntity.code11x, TempEntity.code11y, TempEntity.code40,
                                                TempEntity.code41, TempEntity.code42, TempEntity.code210, LineColor, LayerLType, F)
                        Case "T"
                            Call Transf_TEXT(TempEntity.code10x, TempEntity.code10y, TempEntity.code40, TempEntity.code1, TempEntity.codeFont, LineColor, F)

                        Case "P"
                            Call Transf_PLINE(TempEntity.code1, TempEntity.code70, LineColor, LayerLType, F)

                        Case Else
                    End Select
                Next
            End If
        Next

        ' Normal completion leaves here, so the SignalError label is reached only through the
        ' error handler.
        Exit Sub
SignalError:

    End Sub


End Class
