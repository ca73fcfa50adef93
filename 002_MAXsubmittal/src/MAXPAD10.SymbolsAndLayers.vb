' Builds line, circle and text records for weld and balloon callouts, keeps two layer lists,
' converts coordinates and stores records while tracking the drawing extents. The callout routines
' work out geometry in system 1 and convert every point into system 0 with ComputeX and ComputeY.
' They then pass each record to mxSaveEntity, which appends it to mxrecset and widens the
' ExtMin/ExtMax values. Layers is filled on first use from a database table by mxGetLayer through
' mxReadLayers, while LayersCol is a separate list grown by mxAddLayer and searched by
' mxGetLayerCol. All three arrays keep element 0 unused, so the reset routines shrink them to (0)
' to mark them empty.
Imports System.Drawing
Imports MAXsubmittal.MAXutilities

Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class MAXPAD10

    '
    '
    'LAYERS

    'Extents

    '
    '

    Private Sub Transf_WELD(ByVal C1, ByVal C71, ByVal COL, ByVal C40, ByVal C10X, ByVal C10Y, ByVal C11X, ByVal C11Y, ByVal EID)
        ' Draws a weld callout: a leader from C10 to C11 with an arrowhead at C10, a horizontal
        ' tail from C11, a fork at the tail end, a raised flag on the tail, text C1 above the tail
        ' and text C71 past the fork. Any exception is appended to _mxErrors and does not
        ' propagate, so records saved before the failure stay in mxrecset.
        Try

            Dim RECWT As MXrecord
            ' C40t is the unit step for all symbol geometry, 1.5 times the text height C40; with
            ' C40 = 2 it is 3.
            Dim C40t As Single = (1.5 * C40)
            Dim dx As Integer
            ' dx makes the tail continue in the X direction from C10 toward C11; when the two X
            ' values are equal it is -1, so the tail runs toward smaller X.
            If C10X < C11X Then dx = 1 Else dx = -1

            Dim Angle11012 As Single = mxGetAngle(C10X, C10Y, C11X, C11Y, 1)
            Dim pt1, pt2, pt3, PT4 As MXpoint
            ' The arrowhead wing ends lie C40t from C10, at PI/18 (10 degrees) either side of the
            ' angle mxGetAngle returns for C10 to C11.
            mxGetPoint(C10X, C10Y, Angle11012 + PI / 18, C40t, pt1.X, pt1.Y)
            mxGetPoint(C10X, C10Y, Angle11012 - PI / 18, C40t, pt2.X, pt2.Y)

            Dim X12 As Double = C11X + (C40t * dx)
            Dim Y12 As Double = C11Y
            '
            RECWT.code0 = "L"
            ' Every coordinate is converted from system 1 to system 0 before storing, so
            ' mxSaveEntity tracks extents in system 0.
            RECWT.code10x = ComputeX(1, 0, C10X)
            RECWT.code10y = ComputeY(1, 0, C10Y)
            RECWT.code11x = ComputeX(1, 0, C11X)
            RECWT.code11y = ComputeY(1, 0, C11Y)

            RECWT.Ccolor = COL
            ' ENTID is set only here, but RECWT is reused and mxSaveEntity copies its fields, so
            ' every later record of this callout carries the same ENTID.
            RECWT.ENTID = EID
            mxSaveEntity(RECWT)
            '
            pt3.X = C11X + (C40t * dx * 4)
            pt3.Y = C11Y

            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, C11X)
            RECWT.code10y = ComputeY(1, 0, C11Y)
            RECWT.code11x = ComputeX(1, 0, pt3.X)
            RECWT.code11y = ComputeY(1, 0, pt3.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            ' The fork is two diagonal strokes from pt3, one up and one down, each one step in X
            ' and in Y; in the example they end at X = 25, C11Y plus or minus 3.
            RECWT.code10x = ComputeX(1, 0, pt3.X)
            RECWT.code10y = ComputeY(1, 0, pt3.Y)
            RECWT.code11x = ComputeX(1, 0, pt3.X + C40t * dx)
            RECWT.code11y = ComputeY(1, 0, pt3.Y + C40t)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, pt3.X)
            RECWT.code10y = ComputeY(1, 0, pt3.Y)
            RECWT.code11x = ComputeX(1, 0, pt3.X + C40t * dx)
            RECWT.code11y = ComputeY(1, 0, pt3.Y - C40t)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)

            '
            PT4.X = C11X + (C40t * dx * 2)
            PT4.Y = C11Y

            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, PT4.X)
            RECWT.code10y = ComputeY(1, 0, PT4.Y)
            RECWT.code11x = ComputeX(1, 0, PT4.X)
            RECWT.code11y = ComputeY(1, 0, PT4.Y + C40t * 1.5)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, PT4.X)
            RECWT.code10y = ComputeY(1, 0, PT4.Y + C40t * 1.5)
            RECWT.code11x = ComputeX(1, 0, PT4.X + C40t * 1.5 * dx)
            RECWT.code11y = ComputeY(1, 0, PT4.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            ' These three lines form the arrowhead: both wings from C10, then the segment joining
            ' the wing ends.
            RECWT.code10x = ComputeX(1, 0, C10X)
            RECWT.code10y = ComputeY(1, 0, C10Y)
            RECWT.code11x = ComputeX(1, 0, pt1.X)
            RECWT.code11y = ComputeY(1, 0, pt1.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, C10X)
            RECWT.code10y = ComputeY(1, 0, C10Y)
            RECWT.code11x = ComputeX(1, 0, pt2.X)
            RECWT.code11y = ComputeY(1, 0, pt2.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, pt1.X)
            RECWT.code10y = ComputeY(1, 0, pt1.Y)
            RECWT.code11x = ComputeX(1, 0, pt2.X)
            RECWT.code11y = ComputeY(1, 0, pt2.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            'MTEXT
            Dim C10Y2 As Double
            C10Y2 = Y12
            Dim TextT1 As String
            Dim LenTextT1 As Single
            Dim HtTextT1 As Single
            Dim tbox As SizeF
            Dim tbox2 As SizeF

            TextT1 = C1
            HtTextT1 = (1 * C40)

            ' The measured text width is used only when the tail runs toward smaller X (dx = -1),
            ' so the label ends at C11X there and starts at C11X otherwise.
            tbox = mxGetTextBox(TextT1, HtTextT1, "Arial")
            LenTextT1 = tbox.Width

            RECWT.code0 = "T"
            RECWT.code1 = TextT1
            If dx = -1 Then
                RECWT.code10x = ComputeX(1, 0, C11X - LenTextT1)
            Else
                RECWT.code10x = ComputeX(1, 0, C11X)
            End If
            ' C1 is placed two text heights off the tail line.
            RECWT.code10y = ComputeY(1, 0, C11Y + (HtTextT1 * 2))
            RECWT.code11x = 0
            RECWT.code11y = 0
            ' Text height is stored scaled by ONEUNIT, the same factor ComputeX applies to
            ' coordinates.
            RECWT.code40 = (HtTextT1 * ONEUNIT)
            RECWT.Ccolor = COL

            mxSaveEntity(RECWT)
            '
            TextT1 = C71
            HtTextT1 = (1 * C40)

            tbox2 = mxGetTextBox(TextT1, HtTextT1, "Arial")
            LenTextT1 = tbox2.Width

            RECWT.code0 = "T"
            RECWT.code1 = TextT1
            If dx = -1 Then
                ' C71 starts one step past the fork ends, or ends one step before them when dx is
                ' -1; in the example it starts at X = 25.
                RECWT.code10x = ComputeX(1, 0, pt3.X - LenTextT1 - C40t)
            Else
                RECWT.code10x = ComputeX(1, 0, pt3.X + C40t)
            End If
            RECWT.code10y = ComputeY(1, 0, C11Y + (HtTextT1 * 0.8))
            RECWT.code11x = 0
            RECWT.code11y = 0
            RECWT.code40 = (HtTextT1 * ONEUNIT)
            RECWT.Ccolor = COL

            mxSaveEntity(RECWT)

        Catch ex As Exception
            _mxErrors = _mxErrors & "[Transf_WELD]" & ex.Message & "|"
        End Try
    End Sub

    Private Sub Transf_BALLOON(ByVal C1, ByVal COL, ByVal C40, ByVal C10X, ByVal C10Y, ByVal C11X, ByVal C11Y, ByVal EID)
        ' Draws a balloon callout: a leader from C10 to C11 with the same arrowhead as the weld
        ' callout, a horizontal tail one step long, a circle just past the tail, and text centered
        ' on the circle. Errors are appended to _mxErrors.
        Try
            Dim sBALLOONTEXT As Object
            Dim RECWT As MXrecord
            If C1 <> "" Then sBALLOONTEXT = C1
            Dim C40t As Single = (1.5 * C40)
            Dim dx As Integer
            Dim sl As Single = (1 * C40)
            Dim LenTextT1 As Single = mxGetTextBox(sBALLOONTEXT, sl, "Arial").Width
            If C10X < C11X Then dx = 1 Else dx = -1

            Dim Angle11012 As Single = mxGetAngle(C10X, C10Y, C11X, C11Y, 1)
            Dim pt1, pt2 As MXpoint
            mxGetPoint(C10X, C10Y, Angle11012 + PI / 18, C40t, pt1.X, pt1.Y)
            mxGetPoint(C10X, C10Y, Angle11012 - PI / 18, C40t, pt2.X, pt2.Y)

            Dim X12 As Double = C11X + (C40t * dx)
            Dim Y12 As Double = C11Y

            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, C10X)
            RECWT.code10y = ComputeY(1, 0, C10Y)
            RECWT.code11x = ComputeX(1, 0, C11X)
            RECWT.code11y = ComputeY(1, 0, C11Y)

            RECWT.Ccolor = COL
            RECWT.ENTID = EID
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, C11X)
            RECWT.code10y = ComputeY(1, 0, C11Y)
            RECWT.code11x = ComputeX(1, 0, C11X + C40t * dx)
            RECWT.code11y = ComputeY(1, 0, C11Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, C10X)
            RECWT.code10y = ComputeY(1, 0, C10Y)
            RECWT.code11x = ComputeX(1, 0, pt1.X)
            RECWT.code11y = ComputeY(1, 0, pt1.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, C10X)
            RECWT.code10y = ComputeY(1, 0, C10Y)
            RECWT.code11x = ComputeX(1, 0, pt2.X)
            RECWT.code11y = ComputeY(1, 0, pt2.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)
            '
            RECWT.code0 = "L"
            RECWT.code10x = ComputeX(1, 0, pt1.X)
            RECWT.code10y = ComputeY(1, 0, pt1.Y)
            RECWT.code11x = ComputeX(1, 0, pt2.X)
            RECWT.code11y = ComputeY(1, 0, pt2.Y)

            RECWT.Ccolor = COL
            mxSaveEntity(RECWT)

            Dim rcircle As Single
            ' The radius is 1.1 text heights and the center sits one radius past the tail end, so
            ' the circle touches the tail: with C40 = 2, C11X = 10 and dx = 1, the tail ends at
            ' 13, the radius is 2.2 and the center is at 15.2.
            rcircle = (1.1 * sl)
            '
            RECWT.code0 = "C"
            RECWT.code10x = ComputeX(1, 0, C11X + C40t * dx + rcircle * dx)
            RECWT.code10y = ComputeY(1, 0, C11Y)
            ' code40 holds the radius scaled by ONEUNIT, which mxSaveEntity adds to and subtracts
            ' from the converted center when widening the extents.
            RECWT.code40 = (rcircle * ONEUNIT)
            RECWT.Ccolor = COL

            mxSaveEntity(RECWT)

            Dim Y2 As Double = Y12
            Dim PT2T As MXpoint
            PT2T.X = C11X + C40t * dx + rcircle * dx
            PT2T.Y = C11Y

            RECWT.code0 = "T"
            RECWT.code1 = sBALLOONTEXT
            If dx = -1 Then
                ' Both branches shift left by half the text width, centering the text on the
                ' circle whichever way the tail runs.
                RECWT.code10x = ComputeX(1, 0, PT2T.X - (LenTextT1 / 2))
            Else
                RECWT.code10x = ComputeX(1, 0, PT2T.X - (LenTextT1 / 2))

            End If
            RECWT.code10y = ComputeY(1, 0, Y2 + (sl / 1.4))
            RECWT.code11x = 0
            RECWT.code11y = 0
            RECWT.code40 = (sl * ONEUNIT)
            RECWT.Ccolor = COL

            mxSaveEntity(RECWT)

            Y2 = Y2 - (sl * 1.5)

        Catch ex As Exception
            _mxErrors = _mxErrors & "[Transf_BALLOON]" & ex.Message & "|"
        End Try
    End Sub

    ''' <summary>
    ''' Loads the named table into Layers from index 1, one element per row, reading the LAYname,
    ''' LAYcol and LAYltype columns; any ] in the name is doubled inside the brackets. The array is
    ''' sized to rows + 1, so with 5 rows elements 1 to 5 are filled and 6 stays empty, and a table
    ''' with no rows still leaves an upper bound of 1. A DBNull in a column raises an error to the
    ''' caller when assigned to a String.
    ''' </summary>
    Private Sub mxReadLayers(ByVal tblLAYERSname As String)
        Dim sql As String

        Dim CRcount As Integer
        Dim CRcounter As Integer
        Dim LAYname As String
        Dim LAYcol As String
        Dim LAYltype As String
        Dim myutil As New MAXsubmittal.MAXutilities

        sql = "SELECT * FROM [dbo].[" & Replace(tblLAYERSname, "]", "]]") & "]"
        Dim myDataSet As DataSet = GetDataSet(sql)
        CRcount = myDataSet.Tables(0).Rows.Count

        ReDim Preserve Layers(CRcount + 1)
        For CRcounter = 1 To CRcount
            LAYname = myDataSet.Tables(0).Rows(CRcounter - 1).Item("LAYname")
            LAYcol = myDataSet.Tables(0).Rows(CRcounter - 1).Item("LAYcol")
            LAYltype = myDataSet.Tables(0).Rows(CRcounter - 1).Item("LAYltype")

            Layers(CRcounter).layname = LAYname
            Layers(CRcounter).LAYcolor = LAYcol
            Layers(CRcounter).LAYltype = LAYltype

        Next

    End Sub

    ''' <summary>
    ''' Marks LayersCol empty; the next mxAddLayer then stores its entry at index 2.
    ''' </summary>
    Public Sub mxClearLayerCol()
        ReDim LayersCol(0)
    End Sub

    Public Sub mxResetEntityCollection()
        ReDim EntityCollection(0)
    End Sub

    ''' <summary>
    ''' After this the next mxSaveEntity writes index 1 and restarts the extents from that record.
    ''' </summary>
    Public Sub mxResetRecordset()
        ReDim mxrecset(0)
    End Sub

    ''' <summary>
    ''' Clears both EntityCollection and mxrecset; LayersCol and Layers are left as they are.
    ''' </summary>
    Public Sub mxResetPAD()
        ReDim EntityCollection(0)
        ReDim mxrecset(0)
    End Sub

    ''' <summary>
    ''' Looks up LayName in Layers, loading the LAYERS table while Layers has upper bound 0, and
    ''' returns color, linetype and index through the ByRef arguments. On Error Resume Next lets a
    ''' failed load pass silently.
    ''' </summary>
    Private Function mxGetLayer(ByVal LayName As String, ByRef LAYID As Short, ByRef LAYcolor As Long, ByRef LAYltype As String) As Object
        On Error Resume Next
        If UBound(Layers) = 0 Then
            mxReadLayers("LAYERS")
        End If

        Dim lcounter As Integer
        If UBound(Layers) = 0 Then
            ' Reached only when the load left nothing; a single entry with color 1 and Continuous
            ' is created under LayName, but the ByRef outputs are left as passed.
            ReDim Layers(1)
            Layers(1).layname = LayName
            Layers(1).LAYcolor = 1
            Layers(1).LAYltype = "Continuous"
        Else
            For lcounter = 1 To UBound(Layers)
                If LayName = Layers(lcounter).layname Then
                    LAYcolor = Layers(lcounter).LAYcolor
                    LAYltype = Layers(lcounter).LAYltype
                    LAYID = lcounter
                    Exit Function
                End If
            Next
            ' No match clears color and linetype while LAYID keeps its incoming value; the first
            ' matching name wins when several rows share it.
            LAYcolor = 0
            LAYltype = ""
        End If

    End Function

    ''' <summary>
    ''' Searches LayersCol from index 1; the first match returns its color, linetype and index, and
    ''' no match sets them to 0, an empty string and 0.
    ''' </summary>
    Private Function mxGetLayerCol(ByVal layname, ByRef LAYID, ByRef LAYcolor, ByRef LAYltype)
        Dim lcounter As Integer
        For lcounter = 1 To UBound(LayersCol)
            If layname = LayersCol(lcounter).layname Then
                LAYcolor = LayersCol(lcounter).LAYcolor
                LAYltype = LayersCol(lcounter).LAYltype
                LAYID = lcounter
                Exit Function
            End If
        Next
        LAYcolor = 0
        LAYltype = ""
        LAYID = 0
    End Function

    ''' <summary>
    ''' Appends a layer to LayersCol and returns its index. An unallocated LayersCol counts as
    ''' empty, because the failed UBound leaves ULayersCol at 0. The first entry goes to index 2;
    ''' later entries go one past the end, so with upper bound 3 the new entry lands at 4. An error
    ''' after this point returns Nothing.
    ''' </summary>
    Public Function mxAddLayer(ByVal LAYname As String, ByVal ACADcolor As Integer, ByVal LAYltype As String, ByVal LAYID As Short) As Object
        Dim LC As Long
        Dim LID As Integer
        On Error Resume Next

        Dim ULayersCol As Integer = UBound(LayersCol)
        '
        On Error GoTo L0
        ' 
        If ULayersCol = 0 Then
            ULayersCol = ULayersCol + 2
        Else
            ULayersCol = ULayersCol + 1
        End If
        ReDim Preserve LayersCol(ULayersCol)
        ' With a database named, mxGetLayer can overwrite the local LAYltype with the layer
        ' table's linetype, or an empty string when the name is absent, and that value is what
        ' gets stored; its color and index results are dropped, so the stored color is ACADcolor.
        If mxDatabaseName <> "" Then mxGetLayer(LAYname, LID, LC, LAYltype)
        LayersCol(ULayersCol).layname = LAYname
        LayersCol(ULayersCol).LAYcolor = ACADcolor
        LayersCol(ULayersCol).LAYltype = LAYltype
        LAYID = ULayersCol
        mxAddLayer = ULayersCol
        Exit Function

L0:
    End Function

    ''' <summary>
    ''' Converts X between systems 0 and 1; any other fromsys/tosys pair returns 0. With X_ORG = 100
    ''' and ONEUNIT = 10, X = 5 in system 1 becomes 150 in system 0, and 150 converts back to 5.
    ''' </summary>
    Public Function ComputeX(ByVal fromsys As Short, ByVal tosys As Short, ByVal X As Double) As Double
        If fromsys = 0 And tosys = 1 Then
            ComputeX = ((X - X_ORG) / ONEUNIT)
        Else
            If fromsys = 1 And tosys = 0 Then
                ComputeX = ((X * ONEUNIT) + X_ORG)
            End If
        End If
    End Function

    ''' <summary>
    ''' The Y axis is inverted between the systems: with Y_ORG = 500 and ONEUNIT = 10, Y = 5 in
    ''' system 1 becomes 450 in system 0, so larger system 1 values give smaller system 0 values.
    ''' Other pairs return 0, and the ByRef arguments are not changed.
    ''' </summary>
    Public Function ComputeY(ByRef fromsys As Short, ByRef tosys As Short, ByRef Y As Double) As Double
        If fromsys = 0 And tosys = 1 Then
            ComputeY = ((Y_ORG - Y) / ONEUNIT)
        Else
            If fromsys = 1 And tosys = 0 Then
                ComputeY = (Y_ORG - (Y * ONEUNIT))
            End If
        End If
    End Function

    ''' <summary>
    ''' Appends a copy of REC one past the current upper bound of mxrecset and updates the extents.
    ''' If UBound fails on an unallocated array, URecordset stays 0 and the record lands at index 1.
    ''' An error after that returns without touching the extents.
    ''' </summary>
    Private Function mxSaveEntity(ByVal REC As MXrecord) As Object
        Dim URecordset As Long
        On Error Resume Next
        URecordset = UBound(mxrecset)

        URecordset = URecordset + 1
        '
        On Error GoTo L0
        '

        ReDim Preserve mxrecset(URecordset)

        With mxrecset(URecordset)
            .code0 = REC.code0
            .code1 = REC.code1
            .code10x = REC.code10x
            .code10y = REC.code10y
            .code11x = REC.code11x
            .code11y = REC.code11y
            .code40 = REC.code40
            .code41 = REC.code41
            .code42 = REC.code42
            .code50 = REC.code50
            .code51 = REC.code51
            .code210 = REC.code210
            .Ccolor = REC.Ccolor
            .Cltype = REC.Cltype
            .codeFont = REC.codeFont
            .ENTID = REC.ENTID
        End With

        '
        If URecordset = 1 Then
            ExtMax_X = REC.code10x
            ExtMax_Y = REC.code10y
            ExtMin_X = REC.code10x
            ExtMin_Y = REC.code10y
        Else
            Select Case REC.code0
                ' Lines and P records widen the extents by both endpoints.
                Case "L", "P"

                    If REC.code10x < ExtMin_X Then ExtMin_X = REC.code10x
                    If REC.code11x < ExtMin_X Then ExtMin_X = REC.code11x

                    If REC.code10y < ExtMin_Y Then ExtMin_Y = REC.code10y
                    If REC.code11y < ExtMin_Y Then ExtMin_Y = REC.code11y

                    If REC.code10x > ExtMax_X Then ExtMax_X = REC.code10x
                    If REC.code11x > ExtMax_X Then ExtMax_X = REC.code11x

                    If REC.code10y > ExtMax_Y Then ExtMax_Y = REC.code10y
                    If REC.code11y > ExtMax_Y Then ExtMax_Y = REC.code11y
                ' Circles widen them by center plus or minus code40, which the callout routines
                ' store as the scaled radius.
                Case "C"
                    If REC.code10x - REC.code40 < ExtMin_X Then ExtMin_X = REC.code10x - REC.code40
                    If REC.code10x + REC.code40 > ExtMax_X Then ExtMax_X = REC.code10x + REC.code40
                    If REC.code10y - REC.code40 < ExtMin_Y Then ExtMin_Y = REC.code10y - REC.code40
                    If REC.code10y + REC.code40 > ExtMax_Y Then ExtMax_Y = REC.code10y + REC.code40

                ' Text records never change the extents, so label size does not enlarge them.
                Case "T"

            End Select
        End If
        Exit Function

L0:
        Exit Function

    End Function

End Class
