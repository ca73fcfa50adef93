' Builds two submittal drawings for a pressure booster package on a MAXPAD10 pad. The first is an
' assembly drawing with front, left and top base views, pump assemblies, a title block and a bill
' of materials. The second is a suction header drawing with a front view and a top view of the
' header, plus its own title block. Both routines reset the pad, point it at the database, size
' the export image, load text and scale settings into the shared MXDIM, and call SetDIMs before
' inserting anything. pbInfo must already hold the package type, pump data, header size and DIMS
' points. The assembly routine writes base IDs and base sizes back into pbInfo, and both routines
' end with mxRegen and then mxRedrawGraphics.
Imports MAXsubmittal.Globals

Partial Public Class BGPB
    ''' <summary>
    ''' Shared state for both routines: it supplies package, pump and dimension data, and it
    ''' receives the inserted base IDs and the measured base width and length.
    ''' </summary>
    Public pbInfo As PressureBoosterSystemInfo
    Public MXDIM As MXDimensions
    Public BOMItemCollection() As BOMItem
    ''' <summary>
    ''' On the horizontal 1531 path, ParentBOM is replaced with a new collection on every run, and
    ''' the relief valve and flange parts are appended to it.
    ''' </summary>
    Public BOMPartCollection As BOMParts
    ''' <summary>
    ''' Assigned to the pad's database name at the start of each drawing, before any block is
    ''' inserted.
    ''' </summary>
    Private SQLDatabaseName As String = "REPsubmittal"
    ''' <summary>
    ''' Part of both export image names, so each project's preview and suction header images get
    ''' their own prefix.
    ''' </summary>
    Public ProjectID As String

    ''' <summary>
    ''' Values are compared against pbInfo.PackageType; the suction header routine tests the literal
    ''' 3, which equals Triplex.
    ''' </summary>
    Public Enum mPackageType
        CanSewage = 1
        Dual = 2
        Triplex = 3
    End Enum

    ''' <summary>
    ''' Compared against pbInfo.PumpConfiguration to choose between the vertical and horizontal
    ''' drawing sets.
    ''' </summary>
    Public Enum mPumpConfiguration
        Vertical = 0
        Horizontal = 1
    End Enum

#Region " Drawing Generation "
    ''' <summary>
    ''' Steps run in a fixed order: pad setup, MXDIM setup, base insertion, base measurement,
    ''' SetConnectionPoints, pump drawing, title block, BOM, then regen and redraw.
    ''' </summary>
    Sub GeneratePressureBoosterSubmittal(ByRef MXPAD As MAXPAD10, ByVal OutputType As Globals.GraphicsOutputType, ByVal GenerateThumbnailImage As Boolean)
        'used to generate images, catalogs, drawings...etc

        ' Preview Image Path
        Dim PreviewImageBasePath As String = System.AppDomain.CurrentDomain.BaseDirectory & "\img"

        MXPAD.mxResetPAD()
        MXPAD.mxDatabaseName = SQLDatabaseName
        'Set Connection String for Data Binding
        Dim MU As New MAXutilities
        MXPAD.ConnectionStringSQL = MU.ConnectionStringSQL
        MXPAD.mxExportImageName = "SubmittalPreview_" & ProjectID & "_"
        MXPAD.mxExportImageWidth = 3000 ' Sets Image Width

        ' Keeps a fixed aspect ratio; a width of 3000 gives CInt(2040.0) = 2040 pixels high.
        MXPAD.mxExportImageHeight = CInt(MXPAD.mxExportImageWidth * 0.68)
        ' The assembly drawing uses larger text and a scale factor of 14, against 6 in the suction
        ' header drawing.
        MXDIM.DIMTXT1 = 0.1
        MXDIM.DIMTXT2 = 0.2
        MXDIM.DIMTXT3 = 0.3
        MXDIM.DIMTXT4 = 0.4
        MXDIM.DIMTXTSM = 1.1
        MXDIM.DIMTXT = 1.3
        MXDIM.DIMTXTLG = 1.5
        MXDIM.DIMSCALE = 1.5
        MXDIM.DIMLUNIT = "INMM" 'MM-Feet Inches Round
        MXDIM.DIMDEC = 1
        MXDIM.DIMOFF = 3
        MXDIM.DIMLAY = "90-DIMENSIONS"
        MXDIM.SF = 14

        ' Called once the MXDIM values above are assigned and before any entity is inserted.
        SetDIMs()

        ' Each view's insertion point is passed as an "X,Y" string, and the returned IDs are kept
        ' so later code can query connection points.
        pbInfo.BaseAssemblyID.FrontID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_FRONT_VIEW.X & "," & pbInfo.DIMS.insPoint_FRONT_VIEW.Y, "FRONT", True, False)
        pbInfo.BaseAssemblyID.LeftID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_LEFT_VIEW.X & "," & pbInfo.DIMS.insPoint_LEFT_VIEW.Y, "LEFT", True, False)
        pbInfo.BaseAssemblyID.TopID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_TOPVIEW.X & "," & pbInfo.DIMS.insPoint_TOPVIEW.Y, "TOP", True, False)

        ' A fourth base is inserted as a LEFT view at the pump cross-section point. This happens
        ' only when the package is not CanSewage and the lead pump type is "1531", and its ID is
        ' stored as RightID.
        If pbInfo.PackageType <> BGPB.mPackageType.CanSewage Then
            Select Case pbInfo.PumpLead.PumpType
                Case "1531"
                    pbInfo.BaseAssemblyID.RightID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_PUMP_CROSS_SECTION.X & "," & pbInfo.DIMS.insPoint_PUMP_CROSS_SECTION.Y, "LEFT", False, False)
            End Select
        End If

        'Get Base Assembly length and width
        Dim pI As MXpoint
        Dim pF As MXpoint
        Dim pL As MXpoint
        ' Connection points 1 to 3 of the top-view base mark its extents. For example, points
        ' (0,0), (0,30) and (48,30) give width 30 and length 48. The values are read before
        ' SetConnectionPoints and the pump drawing calls run.
        MXPAD.mxGetConnPoint(pbInfo.BaseAssemblyID.TopID, 1, pI.X, pI.Y)
        MXPAD.mxGetConnPoint(pbInfo.BaseAssemblyID.TopID, 2, pF.X, pF.Y)
        MXPAD.mxGetConnPoint(pbInfo.BaseAssemblyID.TopID, 3, pL.X, pL.Y)
        pbInfo.BaseAssemblyWidth = pF.Y - pI.Y
        pbInfo.BaseAssemblyLength = pL.X - pF.X

        SetConnectionPoints(MXPAD)

        ' Only pump type "1531" draws pumps. Vertical CanSewage packages use the single-pump
        ' routines. Vertical dual and triplex packages use the multi-pump routines plus the relief
        ' valve. Horizontal packages build BOM parts, then draw the _VER views for dual and
        ' triplex only.
        Select Case pbInfo.PumpLead.PumpType
            Case "1531"
                Select Case pbInfo.PumpConfiguration
                    Case mPumpConfiguration.Vertical
                        Select Case pbInfo.PackageType
                            Case mPackageType.CanSewage
                                DRAW_1531_FRONT_1PUMP_ASSY(MXPAD)
                                DRAW_1531_LEFT_1PUMP_ASSY(MXPAD)

                                DRAW_1531_TOP_1PUMP_ASSY(MXPAD)
                                InsertSubmittalDimensions_CI(MXPAD)
                            Case mPackageType.Dual, mPackageType.Triplex
                                DRAW_1531_FRONT_PUMP_ASSY(MXPAD)
                                DRAW_1531_LEFT_PUMP_ASSY(MXPAD)
                                DRAW_1531_TOP_PUMP_ASSY(MXPAD)
                                InsertSubmittalDimensions_CI(MXPAD)
                                InsertReliefValveAssembly(MXPAD)
                        End Select

                    Case mPumpConfiguration.Horizontal
                        ' The relief valve sub-BOM is kept in SubBOM_ReliefVLV and is also
                        ' appended to the new parent.
                        BOMPartCollection.ParentBOM = New AssemblyPartCollection
                        BOMPartCollection.SubBOM_ReliefVLV = InsertBOMParts(MXPAD, ACCESS_COL.Relief_VLV)
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_ReliefVLV)
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(InsertBOMParts(MXPAD, ACCESS_COL.SS_FLG_V))
                        Select Case pbInfo.PackageType
                            Case mPackageType.Dual, mPackageType.Triplex
                                DRAW_1531_FRONT_PUMP_ASSY_VER(MXPAD)
                                DRAW_1531_LEFT_PUMP_ASSY_VER(MXPAD)
                        End Select
                End Select
        End Select

        ' The title block and BOM are added after all views are drawn, so the BOM is generated
        ' only after every drawing branch above has run.
        InsertTitleBlock(MXPAD, pbInfo)

        GenerateBOM(MXPAD)
        ' Regeneration runs before the redraw, so the output reflects every entity added above.
        MXPAD.mxRegen()
        MXPAD.mxRedrawGraphics(OutputType, GenerateThumbnailImage)
    End Sub
    ''' <summary>
    ''' Draws the header front view at (50,20) and the top view at (50,40). Branches are placed west
    ''' of the header face: the lead pump at dimHeaderFaceToFirstPump, the relief halfway to the
    ''' next pump, the lag one dimPumpOffset further, and the triplex branch two offsets further.
    ''' </summary>
    Sub GenerateSuctionHeaderDrawing(ByRef MXPAD As MAXPAD10, ByVal OutputType As Globals.GraphicsOutputType, ByVal GenerateThumbnailImage As Boolean)
        ' The first four characters of the series ("1531") pick the branch piping.
        Dim pumpSeries As String = Strings.Left(pbInfo.PumpLead.PumpSeries, 4)
        Dim headerPipeDia As Single
        ' The copper outside diameter is used below to start vertical dimensions and the groove
        ' leader at the pipe's top or bottom edge instead of its centerline.
        headerPipeDia = GetPipeDiameter(pbInfo.SuctionHeaderSize, mPipeMaterial.Coper)

        MXPAD.mxResetPAD()
        MXPAD.mxDatabaseName = SQLDatabaseName
        'Set Connection String for Data Binding
        Dim MU As New MAXutilities
        MXPAD.ConnectionStringSQL = MU.ConnectionStringSQL
        MXPAD.mxExportImageName = "SubmittalSuctionHeader_" & ProjectID & "_"
        MXPAD.mxExportImageWidth = 3000 ' Sets Image Width

        ' Same aspect ratio as the assembly image, 3000 by 2040.
        MXPAD.mxExportImageHeight = CInt(MXPAD.mxExportImageWidth * 0.68)
        ' Smaller text and scale factor 6 suit the header drawing's smaller extents.
        MXDIM.DIMTXT1 = 0.08
        MXDIM.DIMTXT2 = 0.1
        MXDIM.DIMTXT3 = 0.12
        MXDIM.DIMTXT4 = 0.15
        MXDIM.DIMTXTSM = 0.4
        MXDIM.DIMTXT = 0.6
        MXDIM.DIMTXTLG = 0.8

        MXDIM.DIMSCALE = 0.6
        MXDIM.DIMLUNIT = "IN" 'MM-Feet Inches Round
        MXDIM.DIMDEC = 1
        MXDIM.DIMOFF = 2
        MXDIM.DIMLAY = "90-DIMENSIONS"
        MXDIM.SF = 6

        SetDIMs()

        Dim p1 As MXpoint
        Dim p2 As MXpoint
        Dim p11 As MXpoint
        Dim p12 As MXpoint
        Dim p13 As MXpoint
        Dim phLead As MXpoint
        Dim phRelief As MXpoint
        Dim phLag As MXpoint
        Dim phTriplex As MXpoint
        Dim phTopLead As MXpoint
        Dim phTopRelief As MXpoint
        Dim phTopLag As MXpoint
        Dim phTopTriplex As MXpoint

        p1.X = 50
        p1.Y = 20
        ' The header runs WEST from p1, so every branch has an X less than p1.X.
        InsertHeaderCPR(MXPAD, p1, "WEST", pbInfo.SuctionHeaderSize, pbInfo.DIMS.dimHeaderLength)
        ' Each pump branch's label and fitting use the suction piping size set in the 1531 case.
        Dim PipeSize As String
        Select Case pumpSeries
            Case "1531"
                PipeSize = pbInfo.PumpLead.SuctionPiping
        End Select
        ' LEAD 
        p2.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump
        p2.Y = p1.Y
        phLead = InsertHeaderBranchCPRWithFitting(MXPAD, p2, "NORTH", PipeSize, False, "FRONT", False, pbInfo.SuctionHeaderSize, 3)
        p11 = phLead
        ' Lead and relief leaders slant right and lag and triplex leaders slant left. The relief
        ' leader rises 6 instead of 2.
        p12.X = p11.X + 1
        p12.Y = p11.Y + 2
        MXPAD.mxNewEntityLEADER(PipeSize & """" & " NPT Connection", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                   p11.X, p11.Y, p12.X, p12.Y)

        ' ADD RELIEF VALVE CONNECTION
        p2.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump - pbInfo.DIMS.dimPumpOffset / 2
        p2.Y = p1.Y
        phRelief = InsertHeaderBranchCPRWithFitting(MXPAD, p2, "NORTH", "1.0", False, "FRONT", False, pbInfo.SuctionHeaderSize, 2)
        p11 = phRelief
        p12.X = p11.X + 1
        p12.Y = p11.Y + 6
        MXPAD.mxNewEntityLEADER("Relief Valve Connection|1"" NPT Connection", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                   p11.X, p11.Y, p12.X, p12.Y)
        Select Case pumpSeries
            Case "1531"
                PipeSize = pbInfo.PumpLag.SuctionPiping
        End Select
        ' LAG
        p2.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump - pbInfo.DIMS.dimPumpOffset
        p2.Y = p1.Y
        phLag = InsertHeaderBranchCPRWithFitting(MXPAD, p2, "NORTH", PipeSize, False, "FRONT", False, pbInfo.SuctionHeaderSize, 3)
        p11 = phLag
        p12.X = p11.X - 1
        p12.Y = p11.Y + 2
        MXPAD.mxNewEntityLEADER(PipeSize & """" & " NPT Connection", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                   p11.X, p11.Y, p12.X, p12.Y)
        ' Value 3 is Triplex; the third branch reuses the lag pump's suction piping size.
        If pbInfo.PackageType = 3 Then
            'TRIPLEX
            PipeSize = pbInfo.PumpLag.SuctionPiping
            p2.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump - pbInfo.DIMS.dimPumpOffset - pbInfo.DIMS.dimPumpOffset
            p2.Y = p1.Y
            phTriplex = InsertHeaderBranchCPRWithFitting(MXPAD, p2, "NORTH", PipeSize, False, "FRONT", False, pbInfo.SuctionHeaderSize, 3)
            p11 = phTriplex
            p12.X = p11.X - 1
            p12.Y = p11.Y + 2
            MXPAD.mxNewEntityLEADER(PipeSize & """" & " NPT Connection", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                       p11.X, p11.Y, p12.X, p12.Y)
        End If
        ' Overall header length is dimensioned below the front view at twice DIMOFF, which is 4
        ' units with DIMOFF 2.
        p11 = p1
        p12.X = p1.X - pbInfo.DIMS.dimHeaderLength
        p12.Y = p1.Y
        p13.X = p11.X
        p13.Y = p11.Y - (2 * MXDIM.DIMOFF)
        MXPAD.mxNewEntityDIMH("", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                    MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                    p11.X, p11.Y, _
                                    p12.X, p12.Y, _
                                    p13.X, p13.Y)
        ' The text is overridden with the rounded rise from the header top to the lead branch end.
        ' For example, p1.Y 20 with diameter 2.125 gives 21.0625; with a branch end at 26 this
        ' rounds to "4.9 [TYP]".
        p11.X = phLead.X
        p11.Y = p1.Y + headerPipeDia / 2
        p12 = phLead
        p13.X = p11.X + MXDIM.DIMOFF * 2
        p13.Y = p11.Y
        MXPAD.mxNewEntityDIMV(CStr(Math.Round(Math.Abs(p11.Y - p12.Y), MXDIM.DIMDEC)) & " [TYP]", MXDIM.DIMLAY, MXDIM.DIMSCALE, MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                   p11.X, p11.Y, p12.X, p12.Y, p13.X, p13.Y)
        ' The relief dimension is placed one DIMOFF out rather than two, and its text omits the
        ' [TYP] tag.
        p11.X = phRelief.X
        p11.Y = p1.Y + headerPipeDia / 2
        p12 = phRelief
        p13.X = p11.X + MXDIM.DIMOFF
        p13.Y = p11.Y
        MXPAD.mxNewEntityDIMV(CStr(Math.Round(Math.Abs(p11.Y - p12.Y), MXDIM.DIMDEC)), _
                                   MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                   MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                   p11.X, p11.Y, _
                                   p12.X, p12.Y, _
                                   p13.X, p13.Y)

        ' The top view is drawn 20 units above the front view, using the same header size and
        ' length.
        p1.X = 50
        p1.Y = 40
        InsertHeaderCPR(MXPAD, p1, "WEST", pbInfo.SuctionHeaderSize, pbInfo.DIMS.dimHeaderLength)
        p11.X = p1.X
        p11.Y = p1.Y
        p12.X = p11.X + 2
        p12.Y = p11.Y + 2
        MXPAD.mxNewEntityLEADER(pbInfo.SuctionHeaderSize & """" & " Copper Pipe", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                               p11.X, p11.Y, p12.X, p12.Y)
        ' The groove leader starts 0.625 in from the header face on the pipe's bottom edge.
        p11.X = p1.X - 0.625
        p11.Y = p1.Y - headerPipeDia / 2
        p12.X = p11.X + 2
        p12.Y = p11.Y - 2
        MXPAD.mxNewEntityLEADER("Rolled Groove|For " & pbInfo.SuctionHeaderSize & """" & " Copper Pipe" & "|", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                               p11.X, p11.Y, p12.X, p12.Y)
        ' Top-view branches use the same X spacing as the front view but are inserted without the
        ' header-size fitting argument.
        Select Case pumpSeries
            Case "1531"
                p12.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump
                p12.Y = p1.Y
                ' LEAD PUMP
                phTopLead = InsertHeaderBranchCPR(MXPAD, p12, "NORTH", pbInfo.PumpLead.SuctionPiping, False, "TOP", False, 3)
        End Select

        ' ADD RELIEF VALVE CONNECTION
        p12.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump - pbInfo.DIMS.dimPumpOffset / 2
        p12.Y = p1.Y
        phTopRelief = InsertHeaderBranchCPR(MXPAD, p12, "NORTH", "1.0", False, "TOP", False, 3)

        Select Case pumpSeries
            Case "1531"
                p12.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump - pbInfo.DIMS.dimPumpOffset
                p12.Y = p1.Y
                ' LAG PUMP
                phTopLag = InsertHeaderBranchCPR(MXPAD, p12, "NORTH", pbInfo.PumpLag.SuctionPiping, False, "TOP", False, 3)
        End Select
        If pbInfo.PackageType = 3 Then
            p12.X = p1.X - pbInfo.DIMS.dimHeaderFaceToFirstPump - pbInfo.DIMS.dimPumpOffset - pbInfo.DIMS.dimPumpOffset
            p12.Y = p1.Y
            phTopTriplex = InsertHeaderBranchCPR(MXPAD, p12, "NORTH", pbInfo.PumpLag.SuctionPiping, False, "TOP", False, 3)
        End If

        ' HORIZONTAL DIMENSIONS
        p11 = p1
        p12 = phTopLead
        p13.X = p11.X
        p13.Y = p11.Y + (2 * MXDIM.DIMOFF)
        MXPAD.mxNewEntityDIMH("", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                    MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                    p11.X, p11.Y, _
                                    p12.X, p12.Y, _
                                    p13.X, p13.Y)

        p11 = phTopLead
        p12 = phTopLag
        p13.X = p11.X
        p13.Y = p11.Y + (2 * MXDIM.DIMOFF)
        MXPAD.mxNewEntityDIMH("", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                    MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                    p11.X, p11.Y, _
                                    p12.X, p12.Y, _
                                    p13.X, p13.Y)

        p11 = phTopLead
        p12 = phTopRelief
        p13.X = p11.X
        p13.Y = p11.Y + ((1.5) * MXDIM.DIMOFF)
        MXPAD.mxNewEntityDIMH("", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                    MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                    p11.X, p11.Y, _
                                    p12.X, p12.Y, _
                                    p13.X, p13.Y)

        ' Only triplex packages get the extra lag-to-triplex spacing dimension.
        If pbInfo.PackageType = 3 Then
            p11 = phTopLag
            p12 = phTopTriplex
            p13.X = p11.X
            p13.Y = p11.Y + (2 * MXDIM.DIMOFF)
            MXPAD.mxNewEntityDIMH("", MXDIM.DIMLAY, MXDIM.DIMSCALE, _
                                        MXDIM.DIMDEC, MXDIM.DIMLUNIT, _
                                        p11.X, p11.Y, _
                                        p12.X, p12.Y, _
                                        p13.X, p13.Y)
        End If
        ' The title block comes from tblMisc and is inserted only when mxAddBlock succeeds;
        ' otherwise no project text is written.
        Dim TB_A As String = "TB_A_BG"
        Dim NewIns As Integer
        MXPAD.mxTableName = "tblMisc"

        If MXPAD.mxAddBlock(TB_A, 1, 0, NewIns) Then
            NewIns = MXPAD.mxInsertBlock(TB_A, 1, "0,0", 1, 1, 0, MXDIM.SF, True)

            'draw project information
            With MXPAD
                Dim PX, PY As Double

                'Draw Project Name
                PX = 2.4
                PY = 1.07
                ' Title-block coordinates are in block units scaled by SF. The project name lands
                ' at (2.4*6, 1.07*6) = (14.4, 6.42) with text height 0.1*6 = 0.6.
                MXPAD.mxNewEntityTEXT(pbInfo.ProjectInformation.ProjectName, "0", PX * MXDIM.SF, PY * MXDIM.SF, MXDIM.DIMTXT2 * MXDIM.SF)

                'Draw Package Type
                PX = 2.4
                PY = 0.77
                ' The numeric package type is concatenated directly, so a triplex package reads
                ' "3-PUMP SUCTION HEADER".
                MXPAD.mxNewEntityTEXT(pbInfo.PackageType & "-PUMP SUCTION HEADER", "0", PX * MXDIM.SF, PY * MXDIM.SF, MXDIM.DIMTXT2 * MXDIM.SF)

                'Draw Project Tag
                PX = 2.4
                PY = 0.47
                MXPAD.mxNewEntityTEXT(pbInfo.ProjectInformation.ProjectTag, "0", PX * MXDIM.SF, PY * MXDIM.SF, MXDIM.DIMTXT2 * MXDIM.SF)

                'Draw Pipe Type
                PX = 5.2
                PY = 0.77
                MXPAD.mxNewEntityTEXT("COPPER L", "0", PX * MXDIM.SF, PY * MXDIM.SF, MXDIM.DIMTXT2 * MXDIM.SF)
            End With
        End If

        ' As in the assembly drawing, regeneration precedes the redraw that produces the requested
        ' output and optional thumbnail.
        MXPAD.mxRegen()
        MXPAD.mxRedrawGraphics(OutputType, GenerateThumbnailImage)
    End Sub


#End Region

End Class
