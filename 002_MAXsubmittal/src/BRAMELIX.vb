' Builds a pressure booster submittal drawing on a MAXPAD10 pad from the settings held in pbInfo,
' then exports it as images and a DXF file. GeneratePressureBoosterSubmittal first resets the pad
' and sets its database, export image sizes and dimension style. It then places the base assembly
' views and reads the base width and length back from connection points of the top view. Next it
' branches on pump type, pump configuration and package type to build the BOM part collections and
' call the matching drawing routines. The title block and BOM come last, after which the pad is
' regenerated, redrawn and written out. pbInfo supplies insertion points, pump type and package
' type, and the method also writes view IDs and base sizes back into it.
Imports MXingtopdf

Partial Public Class BRAMELIX
    ''' <summary>
    ''' Shared with the drawing routines: read for insertion points and package settings, and
    ''' written back here with the base view IDs, BaseAssemblyWidth and BaseAssemblyLength.
    ''' </summary>
    Public pbInfo As PressureBoosterSystemInfo
    ''' <summary>
    ''' Dimension style that is fully reassigned at the start of each run, before SetDIMs is called.
    ''' </summary>
    Public MXDIM As MXDimensions

    Public BOMItemCollection() As BOMItem
    ''' <summary>
    ''' Holds the lead, lag and relief valve sub-collections and the parent collection; the branch
    ''' that runs below replaces them.
    ''' </summary>
    Public BOMPartCollection As BOMParts
    ''' <summary>
    ''' Applied to the pad as mxDatabaseName right after the pad is reset.
    ''' </summary>
    Private SQLDatabaseName As String = "REPsubmittal"
    ''' <summary>
    ''' Embedded in both the preview image name and the DXF file name, so runs with different IDs
    ''' write to different files.
    ''' </summary>
    Public ProjectID As String

    ''' <summary>
    ''' The values 1 to 3 match the literals that pbInfo.PackageType is compared against below,
    ''' where the inline comments read 1 as SINGLE, 2 as DUPLEX and 3 as TRIPLEX.
    ''' </summary>
    Public Enum PumpPackage
        ePBPackageTypeSubmersible = 1
        ePBPackageTypeDuplex = 2
        ePBPackageTypeTriplex = 3
    End Enum

#Region "Methods"

    ''' <summary>
    ''' MXPAD is passed ByRef and is changed throughout. OutputType and GenerateThumbnailImage are
    ''' used only at the end, in mxRedrawGraphics.
    ''' </summary>
    Public Sub GeneratePressureBoosterSubmittal(ByRef MXPAD As MAXPAD10, ByVal OutputType As GraphicsOutputType, ByVal GenerateThumbnailImage As Boolean)
        ' Built from the application base directory, so the DXF is written to an img folder beside
        ' the running program and not to the current working directory.
        Dim imageDirectory As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "img")

        ' The reset runs first so that the database, connection and export settings below are
        ' applied to the fresh pad.
        MXPAD.mxResetPAD()
        MXPAD.mxDatabaseName = SQLDatabaseName
        Dim MXutil As New MAXutilities
        MXPAD.ConnectionStringSQL = MXutil.ConnectionStringSQL


        ' With ProjectID "P7" the prefix becomes "SubmittalPreview_P7_".
        MXPAD.mxExportImageName = "SubmittalPreview_" & ProjectID & "_"
        MXPAD.mxExportImageWidth = 3000
        ' Height keeps a 0.68 ratio to width: 3000 gives 2040 here, and the 700 thumbnail width
        ' below gives 476.
        MXPAD.mxExportImageHeight = (MXPAD.mxExportImageWidth * 0.68)
        MXPAD.mxExportThumImageWidth = 700
        MXPAD.mxExportThumImageHeight = (MXPAD.mxExportThumImageWidth * 0.68)

        MXDIM.DIMTXT1 = 0.1
        MXDIM.DIMTXT2 = 0.2
        MXDIM.DIMTXT3 = 0.3
        MXDIM.DIMTXT4 = 0.4
        MXDIM.DIMTXTSM = 1.1
        MXDIM.DIMTXT = 1.3
        MXDIM.DIMTXTLG = 1.5
        MXDIM.DIMSCALE = 1.5
        MXDIM.DIMLUNIT = "INMM"
        MXDIM.DIMDEC = 1 'number of Decimal Places
        MXDIM.DIMOFF = 3.0
        MXDIM.DIMLAY = "90-DIMENSIONS"

        MXDIM.SF = 18
        ' SetDIMs is called only after every MXDIM field above has been assigned, including SF.
        Call SetDIMs()

        'Decide which 3 views to show
        pbInfo.BaseAssemblyID.FrontID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_FRONT_VIEW.X & "," & pbInfo.DIMS.insPoint_FRONT_VIEW.Y, "FRONT", True, False)
        ' Each insertion point is passed as an "X,Y" string, so X=12 and Y=4 give "12,4". The
        ' returned IDs are stored in BaseAssemblyID, and TopID is queried for connection points
        ' below.
        pbInfo.BaseAssemblyID.LeftID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_LEFT_VIEW.X & "," & pbInfo.DIMS.insPoint_LEFT_VIEW.Y, "LEFT", True, False)
        pbInfo.BaseAssemblyID.TopID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_TOPVIEW.X & "," & pbInfo.DIMS.insPoint_TOPVIEW.Y, "TOP", True, False)

        '********************************************************************
        'Generate Right View for CI and KV pumps
        '********************************************************************
        If pbInfo.PackageType <> 1 Then
            ' A fourth, right view is added only when PackageType is not 1. It is placed at the
            ' pump cross-section point, using the LEFT base for CI and the FRONT base for KV, with
            ' the third argument False instead of True; any other pump type gets no RightID.
            Select Case pbInfo.PumpLead.PumpType
                Case "CI"
                    pbInfo.BaseAssemblyID.RightID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_PUMP_CROSS_SECTION.X & "," & pbInfo.DIMS.insPoint_PUMP_CROSS_SECTION.Y, "LEFT", False, False)
                Case "KV"
                    pbInfo.BaseAssemblyID.RightID = InsertBase(MXPAD, pbInfo.DIMS.insPoint_PUMP_CROSS_SECTION.X & "," & pbInfo.DIMS.insPoint_PUMP_CROSS_SECTION.Y, "FRONT", False, False)
            End Select
        End If

        ' calculate the width 
        Dim REF1 As MXpoint
        Dim REF2 As MXpoint
        Dim REF3 As MXpoint

        ' Connection points 1, 2 and 3 of the top view give the base footprint.
        MXPAD.mxGetConnPoint(pbInfo.BaseAssemblyID.TopID, 1, REF1.X, REF1.Y)
        MXPAD.mxGetConnPoint(pbInfo.BaseAssemblyID.TopID, 2, REF2.X, REF2.Y)
        MXPAD.mxGetConnPoint(pbInfo.BaseAssemblyID.TopID, 3, REF3.X, REF3.Y)
        ' Width is the Y span from point 1 to 2 and length the X span from point 2 to 3. For
        ' example, points (15,10), (15,40) and (95,40) give width 30 and length 80; the sign
        ' follows the point order.
        pbInfo.BaseAssemblyWidth = (REF2.Y - REF1.Y)
        pbInfo.BaseAssemblyLength = REF3.X - REF2.X

        '########################################################################
        '## Set the spacing between the pumps ...
        '########################################################################
        Call SetConnectionPoints(MXPAD)

        '********************************************************************
        'GENERATE PUMP ASSEMBLY
        '********************************************************************
        Select Case pbInfo.PumpLead.PumpType
            ' For CI, configuration 0 draws front, left and top views with dimensions, while
            ' configuration 1 uses the _VER front and left routines.
            Case "CI"
                Select Case pbInfo.PumpConfiguration
                    Case 0
                        Select Case pbInfo.PackageType
                            Case 1 'SINGLE
                                ' A single package builds only the lead sub-collection from three
                                ' part sets, and the parent holds just that lead.
                                BOMPartCollection.SubBOM_Lead = New AssemblyPartCollection
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 61))
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 56))
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 57))
                                BOMPartCollection.ParentBOM = New AssemblyPartCollection
                                BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lead)
                            Case 2, 3 'DUPLEX, TRIPLEX
                                ' Duplex and triplex build separate lead and lag sub-collections
                                ' from different part-set numbers, and the parent receives lead
                                ' first, then lag.
                                BOMPartCollection.SubBOM_Lead = New AssemblyPartCollection
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 61))
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 56))
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 57))
                                BOMPartCollection.SubBOM_Lag = New AssemblyPartCollection
                                BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 62))
                                BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 58))
                                BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 59))
                                BOMPartCollection.ParentBOM = New AssemblyPartCollection
                                BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lead)
                                BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lag)

                                ' For triplex the same lag collection is appended once more, so
                                ' the parent holds lead, lag, lag.
                                If pbInfo.PackageType = 3 Then
                                    BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lag)
                                End If

                                '##############################
                                ' generate the header parts
                                '##############################
                                BOMPartCollection.ParentBOM.GenerateHeaderPart(pbInfo, HeaderLocation.Suction)
                                ' Header parts are generated on the parent after the pump
                                ' sub-collections are added, suction before discharge; single
                                ' packages get no header parts.
                                BOMPartCollection.ParentBOM.GenerateHeaderPart(pbInfo, HeaderLocation.Discharge)

                        End Select

                        '########################################################################
                        '## Relief VLV for CI Config
                        '########################################################################
                        BOMPartCollection.SubBOM_ReliefVLV = InsertBOMParts(MXPAD, 52)
                        ' The relief valve collection is kept in its own field and also appended
                        ' to the parent after any headers; the next collection is appended with no
                        ' field of its own.
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_ReliefVLV)
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(InsertBOMParts(MXPAD, 55))

                        Select Case pbInfo.PackageType
                            Case 1 'SINGLE
                                ' The single CI package draws its three views and dimensions but
                                ' makes no InsertReliefValveAssembly call.
                                Call DRAW_CI_FRONT_1PUMP_ASSY(MXPAD)
                                Call DRAW_CI_LEFT_1PUMP_ASSY(MXPAD)
                                Call DRAW_CI_TOP_1PUMP_ASSY(MXPAD)
                                Call InsertSubmittalDimensions_CI(MXPAD)
                            Case 2, 3
                                Call DRAW_CI_FRONT_PUMP_ASSY(MXPAD)
                                Call DRAW_CI_LEFT_PUMP_ASSY(MXPAD)
                                Call DRAW_CI_TOP_PUMP_ASSY(MXPAD)
                                Call InsertSubmittalDimensions_CI(MXPAD)
                                ' For duplex and triplex, the relief valve assembly is drawn after
                                ' the dimensions.
                                Call InsertReliefValveAssembly(MXPAD)

                        End Select

                    ' Configuration 1 builds the lead and lag BOM only for package types 2 and 3,
                    ' and draws only the _VER front and left views, with no top view, dimensions
                    ' or relief valve drawing.
                    Case 1
                        Select Case pbInfo.PackageType
                            Case 2, 3 'DUPLEX, TRIPLEX
                                BOMPartCollection.SubBOM_Lead = New AssemblyPartCollection
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 61))
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 56))
                                BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 57))
                                BOMPartCollection.SubBOM_Lag = New AssemblyPartCollection
                                BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 62))
                                BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 58))
                                BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 59))
                                BOMPartCollection.ParentBOM = New AssemblyPartCollection
                                BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lead)
                                BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lag)

                                If pbInfo.PackageType = 3 Then
                                    BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lag)
                                End If

                                '##############################
                                ' generate the header parts
                                '##############################
                                BOMPartCollection.ParentBOM.GenerateHeaderPart(pbInfo, HeaderLocation.Suction)
                                BOMPartCollection.ParentBOM.GenerateHeaderPart(pbInfo, HeaderLocation.Discharge)

                        End Select

                        '########################################################################
                        '## Relief VLV for CI Config
                        '########################################################################
                        BOMPartCollection.SubBOM_ReliefVLV = InsertBOMParts(MXPAD, 52)
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_ReliefVLV)
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(InsertBOMParts(MXPAD, 55))

                        Select Case pbInfo.PackageType
                            Case 2, 3
                                Call DRAW_CI_FRONT_PUMP_ASSY_VER(MXPAD)
                                Call DRAW_CI_LEFT_PUMP_ASSY_VER(MXPAD)
                        End Select

                End Select

            ' KV follows the same BOM layout as CI configuration 0, but the lead and lag use
            ' different part-set numbers and PumpConfiguration is not checked.
            Case "KV"
                Select Case pbInfo.PackageType
                    Case 1 'SINGLE
                        BOMPartCollection.SubBOM_Lead = New AssemblyPartCollection
                        BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 61))
                        BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 44))
                        BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 53))
                        BOMPartCollection.ParentBOM = New AssemblyPartCollection
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lead)

                    Case 2, 3 'DUPLEX, TRIPLEX
                        BOMPartCollection.SubBOM_Lead = New AssemblyPartCollection
                        BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 61))
                        BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 44))
                        BOMPartCollection.SubBOM_Lead.AppendChildPartCollection(InsertBOMParts(MXPAD, 53))
                        BOMPartCollection.SubBOM_Lag = New AssemblyPartCollection
                        BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 62))
                        BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 45))
                        BOMPartCollection.SubBOM_Lag.AppendChildPartCollection(InsertBOMParts(MXPAD, 54))
                        BOMPartCollection.ParentBOM = New AssemblyPartCollection
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lead)
                        BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lag)

                        If pbInfo.PackageType = 3 Then
                            BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_Lag)
                        End If

                        '##############################
                        ' generate the header parts
                        '##############################
                        BOMPartCollection.ParentBOM.GenerateHeaderPart(pbInfo, HeaderLocation.Suction)
                        BOMPartCollection.ParentBOM.GenerateHeaderPart(pbInfo, HeaderLocation.Discharge)

                End Select

                '########################################################################
                '## Relief VLV for KV Config
                '########################################################################
                BOMPartCollection.SubBOM_ReliefVLV = InsertBOMParts(MXPAD, 52)
                BOMPartCollection.ParentBOM.AppendChildPartCollection(BOMPartCollection.SubBOM_ReliefVLV)
                BOMPartCollection.ParentBOM.AppendChildPartCollection(InsertBOMParts(MXPAD, 55))

                ' Each KV package size has its own front, left and top drawing routines, followed
                ' by the KV dimensions.
                Select Case pbInfo.PackageType
                    Case 1 'SINGLE 
                        Call DRAW_KV_FRONT_1PUMP_ASSY(MXPAD)
                        Call DRAW_KV_LEFT_1PUMP_ASSY(MXPAD)
                        Call DRAW_KV_TOP_1PUMP_ASSY(MXPAD)
                        Call InsertSubmittalDimensions_KV(MXPAD)
                        ' For a single KV package, the relief valve assembly is drawn only when
                        ' pbInfo reports no flow switch.
                        If pbInfo.HasFlowSwitch = False Then Call InsertReliefValveAssembly(MXPAD)
                        BOMPartCollection.SubBOM_Lead = InsertBOMParts(MXPAD, 44)

                    Case 2
                        Call DRAW_KV_FRONT_2PUMP_ASSY(MXPAD)
                        Call DRAW_KV_LEFT_2PUMP_ASSY(MXPAD)
                        Call DRAW_KV_TOP_2PUMP_ASSY(MXPAD)
                        Call InsertSubmittalDimensions_KV(MXPAD)
                        Call InsertReliefValveAssembly(MXPAD)
                        BOMPartCollection.SubBOM_Lead = InsertBOMParts(MXPAD, 44)

                    Case 3 'TRIPLEX
                        Call DRAW_KV_FRONT_3PUMP_ASSY(MXPAD)
                        Call DRAW_KV_LEFT_3PUMP_ASSY(MXPAD)
                        Call DRAW_KV_TOP_3PUMP_ASSY(MXPAD)
                        Call InsertSubmittalDimensions_KV(MXPAD)
                        Call InsertReliefValveAssembly(MXPAD)
                        BOMPartCollection.SubBOM_Lead = InsertBOMParts(MXPAD, 44)

                End Select
            Case "SV"

        End Select

        ' The title block and BOM are added after the pump-type branch, whichever branch ran.
        Call InsertTitleBlock(MXPAD, pbInfo)
        Call GenerateBOM(MXPAD)

        ' The pad is regenerated before it is redrawn; the redraw uses the caller's output type
        ' and thumbnail flag, and the DXF export follows.
        MXPAD.mxRegen()
        MXPAD.mxRedrawGraphics(OutputType, GenerateThumbnailImage)

        ' The DXF goes to the img folder, named by ProjectID like the preview image.
        MXPAD.DXFout(IO.Path.Combine(imageDirectory, "SubmittalDXF_" & ProjectID & "_.dxf"))

    End Sub

#End Region


End Class 'end Class
