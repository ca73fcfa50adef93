' Checks the bellow design inputs on the form and works out pipe guide counts and spacings for the
' current bellow. ValidateControls rebuilds lblValidation from scratch, adds one line per problem,
' shows or hides each field's warning image, and returns whether every check passed.
' GetGuideSpacing finds the chosen nominal pipe size in XML_PipeGuides, picks a maximum
' intermediate spacing by pressure class, and writes the guide count and spacings into ATTR. The
' guide results rely on _CurrentBellow and ATTR already holding the pipe size, working pressure,
' assembly length, pipe run and guide location.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports BrinoTec.TableFormat
Partial Public Class frmBellow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pairs a text tag with a bitmap.
    ''' </summary>
    Private Structure MyImageContainer
        Dim ImageTag As String
        Dim ImageData As System.Drawing.Bitmap
    End Structure

    Private Function ValidateControls() As Boolean
        ' Starts True and is only ever set to False, so all checks run and every problem is
        ' listed, not just the first.
        Dim VALID As Boolean

        VALID = True
        lblValidation.Text = ""

        ' The label is cleared before this exit, so while the program is not running the form
        ' shows no messages and counts as invalid.
        If _ProgramRunning = False Then Return False

        'Working Pressure Validation
        If txtWorkingPressure.Text = "" Then
            ' Chr(10) ends each message, so the label shows one problem per line.
            lblValidation.Text = (lblValidation.Text) & "* Working Pressure not specified." & Chr(10)
            imgWorkingPressure.Visible = True
            VALID = False
        Else
            Try
                ' CSng throws on text that is not a number, so the Catch below is the path for
                ' invalid input.
                Dim IS_NUMERIC As Single = CSng(txtWorkingPressure.Text)
                imgWorkingPressure.Visible = False
            Catch ex As Exception
                lblValidation.Text = (lblValidation.Text) & "* Invalid Working Pressure Value." & Chr(10)
                imgWorkingPressure.Visible = True
                VALID = False
            End Try
        End If

        'Temperature Validation
        If txtTemperature.Text = "" Then
            lblValidation.Text = (lblValidation.Text) & "* Design Temperature not specified." & Chr(10)
            imgTemperature.Visible = True
            VALID = False
        Else
            Try
                Dim IS_NUMERIC As Single = CSng(txtTemperature.Text)
                imgTemperature.Visible = False
            Catch ex As Exception
                lblValidation.Text = (lblValidation.Text) & "* Invalid Temperature Value." & Chr(10)
                imgTemperature.Visible = True
                VALID = False
            End Try
        End If

        'Nominal Pipe Size
        If cmbPipeSize.SelectedIndex = -1 Then
            lblValidation.Text = (lblValidation.Text) & "* Nominal Pipe Size not selected." & Chr(10)
            imgPipeSize.Visible = True
            VALID = False
        Else
            imgPipeSize.Visible = False
        End If

        'Compression Validation
        If txtCompression.Text = "" Then
            lblValidation.Text = (lblValidation.Text) & "* Axial Compression not specified." & Chr(10)
            imgCompression.Visible = True
            VALID = False
        Else
            Try
                Dim IS_NUMERIC As Single = CSng(txtCompression.Text)
                imgCompression.Visible = False
            Catch ex As Exception
                lblValidation.Text = (lblValidation.Text) & "* Invalid Compression Value." & Chr(10)
                imgCompression.Visible = True
                VALID = False
            End Try
        End If

        'Bellow Material
        If cmbBellowMaterial.SelectedIndex = -1 Then
            ' No warning image is switched for this field; only the message is added.
            lblValidation.Text = (lblValidation.Text) & "* Bellow Alloy not specified." & Chr(10)
            VALID = False
        End If

        'End Fitting Validation
        If (chkOPT_LIMIT.Checked = True) Or (chkOPT_LUGS.Checked = True) Then
            ' Matching fittings are required only when limit rods or lugs are chosen; otherwise
            ' the two ends may differ.
            Dim fitting1 = GetFittingType(grpFittingEnd1)
            Dim fitting2 = GetFittingType(grpFittingEnd2)

            If fitting1.Equals(fitting2) = False Then
                lblValidation.Text = (lblValidation.Text) & "* Invalid End Fitting selection. Both End Fittings must be the same." & Chr(10)
                VALID = False
            End If
        End If


        Return VALID
    End Function


    Private Sub GetGuideSpacing()
        ' If reading NominalPipeID throws, nothing is computed and ATTR keeps its earlier guide
        ' values.
        Try
            Dim PipeSizeCheck As Single = _CurrentBellow.NominalPipeID
        Catch
            Exit Sub
        End Try

        Dim voUtilities As New Utilities
        Dim searchExpression As String
        'Search for the Pipe Size the End User selected
        searchExpression = "(NominalPipeID = '" & _CurrentBellow.NominalPipeID & "')"

        ' i is the number of guide-table rows that match the pipe size.
        Dim foundRows As DataRow() = XML_PipeGuides.Select(searchExpression)
        Dim i As Integer = foundRows.GetLength(0)

        'Temporary Variables
        Dim w1_1 As Single
        Dim w1_2 As Single
        Dim RemainingRun As Single
        Dim GuideSpacing As Single
        Dim Eh As Single
        Dim El As Single

        ' Example: nominal size 6 gives GuideSpacing 24 and El 84, which are divided by 12
        ' wherever they are compared with the run, as the assembly length also is.
        GuideSpacing = CSng(_CurrentBellow.NominalPipeID) * 4
        El = CSng(_CurrentBellow.NominalPipeID) * 14


        ' Only a single match is used; with no rows or with several, ATTR is left as it was.
        If i = 1 Then

            ' The test pressure is 1.5 times the working pressure, and the first column at or
            ' above it is chosen. Example: working pressure 80 gives 120, which selects PRES_150;
            ' anything above 400 still uses PRES_400.
            Select Case (_CurrentBellow.WorkingPressure * 1.5)
                Case Is <= 50
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_050"), "Single"), Single)
                Case Is <= 100
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_100"), "Single"), Single)
                Case Is <= 150
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_150"), "Single"), Single)
                Case Is <= 200
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_200"), "Single"), Single)
                Case Is <= 250
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_250"), "Single"), Single)
                Case Is <= 300
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_300"), "Single"), Single)
                Case Is <= 350
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_350"), "Single"), Single)
                Case Is <= 400
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_400"), "Single"), Single)
                Case Is > 400
                    w1_1 = CType(voUtilities.Validate(foundRows(0).Item("PRES_400"), "Single"), Single)
            End Select

            Try
                ' The run left over once the bellow assembly itself is taken out. Example: run 40
                ' with assembly length 24 leaves 38.
                RemainingRun = ATTR.PipeGrowthPipeRun - (_CurrentBellow.TotalAssemblyLength / 12)

                ' With the bellow in the middle, guides sit on both sides, so each threshold and
                ' each count is doubled.
                If (ATTR.Guide_BellowMiddleLocation = True) Then
                    Select Case RemainingRun
                        ' Example with size 6: a leftover run of 4 or less gets no guides, and
                        ' Spacing_1 is half of what is left.
                        Case Is <= (2 * GuideSpacing / 12)
                            ATTR.Guide_Quantity = 0
                            ATTR.Guide_Spacing_1 = RemainingRun / 2
                            ATTR.Guide_Spacing_2 = 0
                            ATTR.Guide_Spacing_N = 0
                        ' With size 6 this covers leftovers above 4 up to 18; the two second
                        ' guides share the space past the first guides.
                        Case Is <= (2 * GuideSpacing / 12 + 2 * El / 12)
                            ATTR.Guide_Quantity = 2
                            ATTR.Guide_Spacing_1 = GuideSpacing / 12
                            ATTR.Guide_Spacing_2 = (RemainingRun - (2 * GuideSpacing / 12)) / 2
                            ATTR.Guide_Spacing_N = 0
                        Case Else
                            ATTR.Guide_Quantity = 4
                            ATTR.Guide_Spacing_1 = GuideSpacing / 12
                            ATTR.Guide_Spacing_2 = El / 12
                            ' Takes away the first and second spacings on both sides, leaving only
                            ' the run to fill with intermediate guides.
                            RemainingRun = ATTR.PipeGrowthPipeRun - (2 * (GuideSpacing / 12)) - (2 * (El / 12)) - (_CurrentBellow.TotalAssemblyLength / 12)

                            Dim IntermediateSpacings As Single
                            ' This is the number of intermediate spacings per side. With 25 left
                            ' and w1_1 of 10, IntermediateSpacings is 1.25. Its whole part of 1 adds two guides
                            ' to the 4, giving 6, and Spacing_N becomes 10.
                            IntermediateSpacings = RemainingRun / w1_1 / 2

                            ' A value of exactly 1 or less adds no intermediate guides, and
                            ' Spacing_N stays 0.
                            Select Case IntermediateSpacings
                                Case Is <= 1
                                    ATTR.Guide_Spacing_N = 0
                                Case Else
                                    ' Only the whole part is added; the fraction of a spacing adds
                                    ' no guide.
                                    ATTR.Guide_Quantity = ATTR.Guide_Quantity + 2 * CInt(Fix(IntermediateSpacings))
                                    ATTR.Guide_Spacing_N = w1_1
                            End Select
                    End Select
                Else
                    ' With the bellow at one end there is one set of guides, so a single El is
                    ' used in the thresholds and no halving takes place.
                    Select Case RemainingRun
                        Case Is <= (2 * GuideSpacing / 12)
                            ATTR.Guide_Quantity = 0
                            ATTR.Guide_Spacing_1 = RemainingRun / 2
                            ATTR.Guide_Spacing_2 = 0
                            ATTR.Guide_Spacing_N = 0
                        ' Example with size 6: leftovers above 4 up to 11 get one guide, with
                        ' Spacing_2 holding whatever is left past the first spacing.
                        Case Is <= (2 * GuideSpacing / 12 + 1 * El / 12)
                            ATTR.Guide_Quantity = 1
                            ATTR.Guide_Spacing_1 = GuideSpacing / 12
                            ATTR.Guide_Spacing_2 = RemainingRun - (2 * GuideSpacing / 12)
                            ATTR.Guide_Spacing_N = 0
                        Case Else
                            ATTR.Guide_Quantity = 2
                            ATTR.Guide_Spacing_1 = GuideSpacing / 12
                            ATTR.Guide_Spacing_2 = El / 12
                            RemainingRun = ATTR.PipeGrowthPipeRun - (2 * (GuideSpacing / 12)) - (1 * (El / 12)) - (_CurrentBellow.TotalAssemblyLength / 12)

                            Dim IntermediateSpacings As Single
                            ' Not halved here because all intermediate guides lie on one side.
                            ' Example: 25 left with w1_1 of 10 gives 2.5.
                            IntermediateSpacings = RemainingRun / w1_1

                            Select Case IntermediateSpacings
                                Case Is <= 1
                                    ATTR.Guide_Spacing_N = 0
                                Case Else
                                    ' Fix drops the fraction, so 2.5 adds 2 guides to the 2,
                                    ' giving 4.
                                    ATTR.Guide_Quantity = ATTR.Guide_Quantity + CInt(Fix(IntermediateSpacings))
                                    ATTR.Guide_Spacing_N = w1_1
                            End Select
                    End Select
                End If
            Catch ex As Exception
            End Try

        Else
            'This situation SHOULD NOT happen, and we DON NEED to gather the information here.
            'but just in case.
        End If


    End Sub

    Private Sub picMainBackground_Click(sender As Object, e As EventArgs) Handles picMainBackground.Click

    End Sub
End Class
