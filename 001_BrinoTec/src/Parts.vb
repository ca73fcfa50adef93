Option Strict Off
Option Explicit On

Imports System.Drawing.Drawing2D

''' <summary>
''' Slip-on flange holding the catalogue dimensions for one pipe size and flange type. Every
''' dimension is read-only, is set only by a constructor, and stays 0 when no row matches.
''' </summary>
Public Class Part_Flange
    '+++ VARIABLE DECLARATION +++

    Private _mO As Single
    Public Readonly Property mO As Single
        Get
            mO = _mO
        End Get
    End Property
    Private _mQ As Single
    Public ReadOnly Property mQ As Single
        Get
            mQ = _mQ
        End Get
    End Property

    Private _mR As Single
    Public Readonly Property mR As Single
        Get
            mR = _mR
        End Get
    End Property
    Private _mX As Single
    Public ReadOnly Property mX As Single
        Get
            mX = _mX
        End Get
    End Property
    Private _mY As Single
    Public ReadOnly Property mY As Single
        Get
            mY = _mY
        End Get
    End Property
    Private _mW As Single
    Public ReadOnly Property mW As Single
        Get
            mW = _mW
        End Get
    End Property
    Private _mNoHoles As Integer
    Public ReadOnly Property mNoHoles As Integer
        Get
            mNoHoles = _mNoHoles
        End Get
    End Property
    Private _mDiaHole As Single
    Public ReadOnly Property mDiaHole As Single
        Get
            mDiaHole = _mDiaHole
        End Get
    End Property
    Private _mBoltCirc As Single
    Public ReadOnly Property mBoltCirc As Single
        Get
            mBoltCirc = _mBoltCirc
        End Get
    End Property


    '+++ METHODS +++

    Public Sub New(mFlangeType As String, mFlangeMaterial As String, mNomPipeDia As String)
        'constructor to db/recordset
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'return the part based on flange type and nominal pipe diameter
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mFlangeType:           RF150, FF150, RF300
        'mFlangeMaterial:       optMat304SS,optMat316SS,optMatAlCI,optMatAlDI,optMatBrCI,optMatCarbonSt,optMat304SS,optMat316SS
        'mNomPipeDia:	        15, 20, 25, 32, 40, 50, 65, 80, 100
        '----------------------------------------------------------------------------------------------------
        'RETURN:
        'mO:                    flange diameter (6.6, 6.91 , 7.88 , 8.89 , 9.88 , 11.88 , 14.38 , 15.88 , 18.88)
        'mQ:                    (0.5 , 0.5 , 0.56 , 0.56 , 0.62 , 0.69 , 0.81 , 0.88 , 0.88)
        'mR:                    diamater of raised face/ leave blank for flat flange (4  , 4.62 , 5.62 , 6  , 7.25 , 8.25 , 10.12 , 10.88 , 14)
        'mX:                    diameter of raised face/  leave blank for flat flang (4.38 , 5.12 , 6.12 , 6.75 , 7.88 , 9.12 , 10.88 , 11.88 , 14.88)
        'mY:	                flange thickness (1.12 , 1.12 , 1.25 , 1.38 , 1.5 , 1.62 , 1.88 , 2 , 2.12)
        'mW:	                diameter of flange face  (1.75 , 2.06 , 2.5 , 2.88 , 3.62 , 4.5 , 5.88 , 6.62 , 8.5)
        'mNoHoles:             in Integer (4, 4, 4, 4, 4, 4, 4, 8, 8)
        'mDiaHole:             diameter of bolt holes  (0.62 , 0.62 , 0.62 , 0.75, 0.75, 0.75, 0.75, 0.75, 0.75)
        'mBoltCirc:            diameter of bolt circle (4.75 , 5.5 , 6.5 , 7.25 , 8.5 , 9.5 , 11 , 12.25 , 15)
        '----------------------------------------------------------------------------------------------------
        'REVISION DATE: 12/12/12
        '----------------------------------------------------------------------------------------------------

        Dim dsReturnDS As DataSet = New DataSet("ReturnDataSet")
        Dim dtReturnDT As DataTable = New DataTable("ReturnTable")
        Dim Utility As New Utilities
        Dim numRows As Integer

        'Removing 150 and 300 from AL,BR,and CARBON STEEL(CS)
        'and passing flangetype string to SQL to retrieve the right data

        Dim mFlangeType_Temp As String = mFlangeType

        ' Only the two stainless materials change the type used for the lookup. All other
        ' materials pass it through unchanged.
        Select Case mFlangeMaterial
            'Case for SS
            Case "optMat304SS", "optMat316SS"
                'remove the 150 and 300 from FF type
                If mFlangeType.Substring(0, 2).Equals("FF") Then
                    ' Stainless flat-face types replace their last character with S, so FF150 is
                    ' looked up as FF15S. Raised-face types and every other material use the type
                    ' as given. A type shorter than two characters makes Substring throw.
                    mFlangeType_Temp = mFlangeType.Substring(0, mFlangeType.Length - 1) & "S"
                End If
        End Select

        Dim SQLString As String
        SQLString = "SELECT * FROM tblFLEXmaster_SlipOnFlanges"
        Dim SQLWhere As String = " WHERE ((NominalPipeID = '" & mNomPipeDia & "') AND (FlangeType = '" & mFlangeType_Temp & "'))"
        Dim fexSQL As String = SQLString & SQLWhere

        dsReturnDS = Utility.GetDataSetMSaccess(AppDomain.CurrentDomain.BaseDirectory & Globals.db_FLEXmaster, fexSQL)
        dtReturnDT = dsReturnDS.Tables(0)

        'Check if the returned record is empty or not (have record or not)
        numRows = dtReturnDT.Rows.Count

        ' Only the first returned row is read. With no row, every dimension keeps its default of
        ' 0.
        If numRows > 0 Then
            'pps
            _mO = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_O"), "Number"))
            _mQ = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_Q"), "Number"))
            _mR = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_R"), "Number"))
            _mX = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_X"), "Number"))
            _mY = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_Y"), "Number"))
            _mW = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_W"), "Number"))
            _mNoHoles = CInt(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_NumOfHoles"), "Number"))
            _mDiaHole = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_DiaOfHole"), "Number"))
            _mBoltCirc = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("Dim_DiaOfBoltCirc"), "Number"))
        End If

    End Sub

    ''' <summary>
    ''' Reads the first row of mFlangeData matching the pipe size and adjusted type, instead of
    ''' querying the database.
    ''' </summary>
    Public Sub New(mFlangeType As String, mFlangeMaterial As String, mNomPipeDia As String, ByRef mFlangeData As DataTable)
        'constructor to an in-memory datatable
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'return the part based on flange type, flange material and nominal pipe diameter
        'if the parts are not compatiable and invalid type material combinations the code will correct it
        'using the default for a given m type.
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mFlangeType:           RF150, FF150, RF300
        'mFlangeMaterial:       optMat304SS,optMat316SS,optMatAlCI,optMatAlDI,optMatBrCI,optMatCarbonSt,optMat304SS,optMat316SS
        'mNomPipeDia:	        15, 20, 25, 32, 40, 50, 65, 80, 100
        '----------------------------------------------------------------------------------------------------

        'local variables
        Dim Utility As New Utilities
        Dim numRows As Integer

        'validate that the flange type and material are compatiable from an engineering view point
        'since models strings have variable names you can imply them this wa to sort out any changes in Material and Flange type
        Dim mFlangeType_Temp As String = mFlangeType
        Select Case mFlangeMaterial
            'case for SS
            Case "optMat304SS", "optMat316SS"

                'remove the 150 and 300 from FF type
                If mFlangeType.Substring(0, 2).Equals("FF") Then
                    ' As in the database constructor, stainless flat-face types swap their last
                    ' character for S, so FF150 becomes FF15S.
                    mFlangeType_Temp = mFlangeType.Substring(0, mFlangeType.Length - 1) & "S"
                End If
        End Select

        'filter the in-memory table to get the record
        Dim SQL_Where As String = "((NominalPipeID = '" & Replace(mNomPipeDia, "'", "''") & "') AND (FlangeType = '" & Replace(mFlangeType_Temp, "'", "''") & "'))"
        Dim recordSet As DataRow() = mFlangeData.Select(SQL_Where)

        'Check if the returned record is empty or not (have record or not)
        numRows = recordSet.GetLength(0)

        ' Only the first matching row is used. With no match, every dimension keeps its default of
        ' 0.
        If numRows > 0 Then
            _mO = CSng(Utility.Validate(recordSet(0).Item("Dim_O"), "Single"))
            _mQ = CSng(Utility.Validate(recordSet(0).Item("Dim_Q"), "Single"))
            _mR = CSng(Utility.Validate(recordSet(0).Item("Dim_R"), "Single"))
            _mX = CSng(Utility.Validate(recordSet(0).Item("Dim_X"), "Single"))
            _mY = CSng(Utility.Validate(recordSet(0).Item("Dim_Y"), "Single"))
            _mW = CSng(Utility.Validate(recordSet(0).Item("Dim_W"), "Single"))
            _mNoHoles = CInt(Utility.Validate(recordSet(0).Item("Dim_NumOfHoles"), "Number"))
            _mDiaHole = CSng(Utility.Validate(recordSet(0).Item("Dim_DiaOfHole"), "Single"))
            _mBoltCirc = CSng(Utility.Validate(recordSet(0).Item("Dim_DiaOfBoltCirc"), "Single"))
        End If

    End Sub


    ''' <summary>
    ''' Draws two closed halves, above and below the axis, each filled grey and then outlined. With
    ''' mCrossSection the halves follow the sealing surface. Otherwise, full-height lines show the
    ''' external view.
    ''' </summary>
    Public Sub Parts_DrawFlangeSideView(ByRef mGR As Graphics, mPen As Pen,
                                     mFlangeType As String, mNomPipeDia As String,
                                     mInsPoint As PointF, mDirection As Globals.Direction,
                                     mCrossSection As Boolean)
        'to draw side view of the flange
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'Drawings the side view of flange based on the import DB record
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mGR:               The graphic area to cast all drawing calls to
        'mPen:              The specific pen that controls the style of lines drawn
        'mFlangeType:       RF150, FF150, RF300
        'mNomPipeDia:	    15, 20, 25, 32, 40, 50, 65, 80, 100
        'mInsPoint:         The insertion point for the drawings Upper Left corner
        'mDirection:        Which way to draw the flange
        'mCrossSection:     If the flange is being drawn as part of a cross section then skip over sealing surface vs a full external view
        '----------------------------------------------------------------------------------------------------

        'new local variables
        Dim pnt1 As PointF
        Dim pnt2 As PointF
        Dim I As GraphicsState
        Dim Utility As New Utilities
        Dim DU As New DrawingUtilities
        Dim polyLinePath As New System.Drawing.Drawing2D.GraphicsPath
        Dim polyLinePathB As New System.Drawing.Drawing2D.GraphicsPath
        Dim Flange As Part_Flange = Me
        ' This fixed offset of the back edge from the face is the same for every pipe size.
        Dim fillerWidth As Single = 0.0625
        Dim sealingOffset As Single
        Dim myBrush As New Drawing2D.HatchBrush(System.Drawing.Drawing2D.HatchStyle.LightUpwardDiagonal, Color.Black, Color.White)


        Dim OutsideLinesPath As New System.Drawing.Drawing2D.GraphicsPath
        Dim InsideLinesPath As New System.Drawing.Drawing2D.GraphicsPath

        'COMMENT: save the graphic state
        I = mGR.Save
        ' Translating before rotating makes the part turn about the insertion point rather than
        ' the canvas origin. The state saved just above is restored at the end, so the caller's
        ' transform is left unchanged.
        mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)

        ' West is the unrotated orientation, with the face at x = 0 and the body toward +x. North,
        ' east and south turn 90, 180 and 270 degrees clockwise, because GDI+ y grows downward.
        ' Any other direction also stays unrotated.
        Select Case mDirection
            Case Globals.Direction.dirNORTH
                mGR.RotateTransform(90)
            Case Globals.Direction.dirEAST
                mGR.RotateTransform(180)
            Case Globals.Direction.dirSOUTH
                mGR.RotateTransform(270)
            Case Globals.Direction.dirWEST
        End Select

        ' Types other than RF150, RF300 and FF150 add nothing to the paths, so only empty paths
        ' are filled and drawn.
        Select Case mFlangeType

            ' For raised faces the fillet radius is sealingOffset = mY - mQ, for example 1.12 -
            ' 0.5 = 0.62. As a result, mQ + sealingOffset always lands back on x = mY.
            Case "RF150", "RF300"

                'draw the size for the raised face, the options with flange
                'should also have FF150 stl flange

                sealingOffset = Flange.mY - Flange.mQ

                'first draw the flange face
                pnt1.X = 0
                pnt1.Y = Flange.mW / 2
                pnt2.X = 0
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                'draw raised face
                pnt1.X = 0
                pnt1.Y = Flange.mR / 2
                pnt2.X = 0
                pnt2.Y = Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                'draw line for the top
                pnt1.X = 0
                pnt1.Y = Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)
                'draw the line for beginning
                pnt1.X = Flange.mY
                pnt1.Y = Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = Flange.mX / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                'skip ORing
                If Not mCrossSection Then
                    'COMMENT: top knockout of the ring groove
                    pnt1.X = Flange.mY
                    pnt1.Y = Flange.mW / 2
                    pnt2.X = Flange.mY
                    pnt2.Y = -Flange.mW / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)

                End If

                pnt1.X = Flange.mY
                pnt1.Y = Flange.mX / 2
                pnt2.X = Flange.mQ + sealingOffset
                pnt2.Y = Flange.mX / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                'draw the curve
                pnt1.X = Flange.mQ + sealingOffset
                ' The fillet centre sits sealingOffset beyond the mX/2 line at x = mY. The path
                ' arc starts at 270 and sweeps -90, ending at x = mY - sealingOffset = mQ. That is
                ' where the next path line starts, so the outline stays connected.
                pnt1.Y = Flange.mX / 2 + sealingOffset
                DU.DrawArc(mGR, mPen, pnt1, sealingOffset, 180, 90)
                ' AddArc takes the bounding square of the circle, hence the centre minus the
                ' radius and a side of twice the radius.
                OutsideLinesPath.AddArc(pnt1.X - sealingOffset, pnt1.Y - sealingOffset, 2 * sealingOffset, 2 * sealingOffset, 270, -90)

                'skip ORing
                If mCrossSection Then
                    'COMMENT: draw the full cross section of the flange to show the interior of the sealing surface
                    pnt1.X = Flange.mQ
                    pnt1.Y = Flange.mX / 2 + sealingOffset
                    pnt2.X = Flange.mQ
                    pnt2.Y = Flange.mO / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)
                    OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)
                Else
                    'COMMENT: draw only half of the side view
                    pnt1.X = Flange.mQ
                    pnt1.Y = Flange.mO / 2
                    pnt2.X = Flange.mQ
                    pnt2.Y = -Flange.mO / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)
                End If

                pnt1.X = Flange.mQ
                pnt1.Y = Flange.mO / 2
                pnt2.X = fillerWidth
                pnt2.Y = Flange.mO / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                ' The same split applies at x = fillerWidth: path segments for a cross section,
                ' one drawn line across both halves otherwise.
                If mCrossSection Then
                    'COMMENT: draw the full cross section of the flange to show the interior of the sealing surface
                    pnt1.X = fillerWidth
                    pnt1.Y = Flange.mO / 2
                    pnt2.X = fillerWidth
                    pnt2.Y = Flange.mR / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)
                    OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)
                Else
                    'COMMENT: draw only half of the side view from the half of the view.
                    pnt1.X = fillerWidth
                    pnt1.Y = Flange.mO / 2
                    pnt2.X = fillerWidth
                    pnt2.Y = -Flange.mO / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)
                End If

                pnt1.X = fillerWidth
                pnt1.Y = Flange.mR / 2
                pnt2.X = 0
                pnt2.Y = Flange.mR / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                'start the inside of the flange
                pnt1.X = 0
                pnt1.Y = -Flange.mR / 2
                pnt2.X = 0
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                pnt1.X = 0
                pnt1.Y = -Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                pnt1.X = Flange.mY
                pnt1.Y = -Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = -Flange.mX / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                pnt1.X = Flange.mY
                pnt1.Y = -Flange.mX / 2
                pnt2.X = Flange.mQ + sealingOffset
                pnt2.Y = -Flange.mX / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                pnt1.X = Flange.mQ + sealingOffset
                ' This mirrors the upper fillet below the axis, so the centre lies sealingOffset
                ' further from the axis than -mX/2.
                pnt1.Y = -Flange.mX / 2 - sealingOffset
                DU.DrawArc(mGR, mPen, pnt1, sealingOffset, 90, 90)
                InsideLinesPath.AddArc(pnt1.X - sealingOffset, pnt1.Y - sealingOffset, 2 * sealingOffset, 2 * sealingOffset, 90, 90)

                ' The lower half adds its mQ segment only for a cross section. The full-height
                ' line in the upper half already covers the external view.
                If mCrossSection Then

                    'COMMENT: draw the full part of the side occurs when cross section is requested.
                    pnt1.X = Flange.mQ
                    pnt1.Y = -Flange.mX / 2 - sealingOffset
                    pnt2.X = Flange.mQ
                    pnt2.Y = -Flange.mO / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)
                    InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)
                End If

                pnt1.X = Flange.mQ
                pnt1.Y = -Flange.mO / 2
                pnt2.X = fillerWidth
                pnt2.Y = -Flange.mO / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                If mCrossSection Then

                    'COMMENT: draw the full part of the side occurs when cross section is requested.
                    pnt1.X = fillerWidth
                    pnt1.Y = -Flange.mO / 2
                    pnt2.X = fillerWidth
                    pnt2.Y = -Flange.mR / 2
                    DU.DrawLine(mGR, mPen, pnt1, pnt2)
                    InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                End If
                pnt1.X = fillerWidth
                pnt1.Y = -Flange.mR / 2
                pnt2.X = 0
                pnt2.Y = -Flange.mR / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                '--------------------------------------------------------------------------
                'FFXX150 - ALL Material Options
            Case "FF150"
                'should also have FF150 stl flange

                'first draw the flange face
                pnt1.X = 0
                pnt1.Y = Flange.mO / 2
                pnt2.X = 0
                pnt2.Y = Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                ' In flat faces the full-height face line is drawn only. The path segments that
                ' bound each half run from mO/2 to mW/2.
                pnt1.X = 0
                pnt1.Y = Flange.mW / 2
                pnt2.X = 0
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                'draw line for the top
                pnt1.X = 0
                pnt1.Y = Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                'draw the line for beginning
                pnt1.X = Flange.mY
                pnt1.Y = Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = Flange.mO / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)


                'COMMENT: top knockout of the ring groove
                pnt1.X = Flange.mY
                pnt1.Y = Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                pnt1.X = Flange.mY
                pnt1.Y = Flange.mO / 2
                pnt2.X = 0
                pnt2.Y = Flange.mO / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                OutsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                'start the inside of the flange

                pnt1.X = 0
                pnt1.Y = -Flange.mO / 2
                pnt2.X = 0
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)


                pnt1.X = 0
                pnt1.Y = -Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = -Flange.mW / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                pnt1.X = Flange.mY
                pnt1.Y = -Flange.mW / 2
                pnt2.X = Flange.mY
                pnt2.Y = -Flange.mO / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)

                pnt1.X = Flange.mY
                pnt1.Y = -Flange.mO / 2
                pnt2.X = 0
                pnt2.Y = -Flange.mO / 2
                DU.DrawLine(mGR, mPen, pnt1, pnt2)
                InsideLinesPath.AddLine(pnt1.X, pnt1.Y, pnt2.X, pnt2.Y)




            Case Else

        End Select

        ' Each half is closed and filled before its outline is drawn, so the grey fill does not
        ' cover the outline. Lines drawn only through DU, such as the full-height face line, are
        ' not part of the filled shapes.
        OutsideLinesPath.CloseFigure()
        InsideLinesPath.CloseFigure()
        mGR.FillPath(Brushes.Gainsboro, OutsideLinesPath)
        mGR.FillPath(Brushes.Gainsboro, InsideLinesPath)
        mGR.DrawPath(mPen, OutsideLinesPath)
        mGR.DrawPath(mPen, InsideLinesPath)

        'restore the graphic state
        mGR.Restore(I)

        myBrush.Dispose()
        polyLinePath.Dispose()
        polyLinePathB.Dispose()
        OutsideLinesPath.Dispose()
        InsideLinesPath.Dispose()

    End Sub

    ''' <summary>
    ''' Draws concentric circles for the outer diameter, mW and, for raised faces, mR, then mNoHoles
    ''' bolt holes evenly spaced on the bolt circle.
    ''' </summary>
    Public Sub Parts_DrawFlangeFrontView(ByRef mGR As Graphics, mPen As Pen,
                                     mFlangeType As String, mNomPipeDia As String,
                                     mInsPoint As PointF)
        'to draw drawflangefrontview
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'Drawings the front view of flange based on the import DB record
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mGR:               The graphic area to cast all drawing calls to
        'mPen:              The specific pen that controls the style of lines drawn
        'mFlangeType:       RF150, FF150, RF300
        'mNomPipeDia:	    15, 20, 25, 32, 40, 50, 65, 80, 100
        'mInsPoint:         The insertion point for the drawings Upper Left corner
        '----------------------------------------------------------------------------------------------------


        'new local variables
        Dim pnt1 As PointF
        Dim I As GraphicsState
        Dim Utility As New Utilities
        Dim DU As New DrawingUtilities
        Dim Flange As Part_Flange = Me

        Dim HoleDia As Single = Flange.mDiaHole

        'COMMENT: save the graphic state
        I = mGR.Save
        mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)

        'in front view, origin is at the center of pipe
        pnt1.X = 0
        pnt1.Y = 0
        ' The origin is the pipe centre. The mO and mW circles are drawn for every flange type,
        ' and the mR raised-face circle only for RF types.
        DU.DrawArc(mGR, mPen, pnt1, Flange.mO / 2, 270, 360)

        pnt1.X = 0
        pnt1.Y = 0
        DU.DrawArc(mGR, mPen, pnt1, Flange.mW / 2, 270, 360)

        '--------------------------------------------------------------------------
        Select Case mFlangeType

            Case "RF150", "RF300"
                pnt1.X = 0
                pnt1.Y = 0
                DU.DrawArc(mGR, mPen, pnt1, Flange.mR / 2, 270, 360)

            Case "FF150"
                'should also have FF150 stl flange
                'do nothing

            Case Else
        End Select

        '--------------------------------------------------------------------------

        pnt1.X = 0
        ' Each hole centre starts at the top of the bolt circle, at radius mBoltCirc / 2, and the
        ' rotation carries it into position.
        pnt1.Y = -Flange.mBoltCirc / 2
        ' Starting half a pitch round puts the holes either side of the vertical centreline
        ' instead of on it. With 4 holes they sit at 45, 135, 225 and 315 degrees; with 8 holes
        ' the first sits at 22.5.
        mGR.RotateTransform(360 / Flange.mNoHoles / 2) 'draw the holes at x degree
        ' When no row matched, mNoHoles is 0 and the loop body does not run.
        For I1 As Int16 = 1 To Flange.mNoHoles
            DU.DrawArc(mGR, mPen, pnt1, Flange.mDiaHole / 2, 0, 360)

            ' After the loop the transform has turned a full circle plus half a pitch. Only the
            ' Restore below returns it to the caller's state.
            mGR.RotateTransform(360 / Flange.mNoHoles) 'rotate to hole positions
        Next

        'restore the graphic state
        mGR.Restore(I)

    End Sub

End Class

''' <summary>
''' Mounting lug whose dimensions come from the row for the nominal pipe size. The mounting diameter
''' is used only to place the lug in the front view.
''' </summary>
Public Class Part_Lug

    '+++ VARIABLE DECLARATION +++
    Private _LUG_WD As Single
    Public ReadOnly Property LUG_WD As Single
        Get
            LUG_WD = _LUG_WD
        End Get
    End Property
    Private _LUG_HT As Single
    Public ReadOnly Property LUG_HT As Single
        Get
            LUG_HT = _LUG_HT
        End Get
    End Property
    Private _LUG_TH As Single
    Public ReadOnly Property LUG_TH As Single
        Get
            LUG_TH = _LUG_TH
        End Get
    End Property
    Private _LUG_HOLE_DIA As Single
    Public ReadOnly Property LUG_HOLE_DIA As Single
        Get
            LUG_HOLE_DIA = _LUG_HOLE_DIA
        End Get
    End Property
    Private _LUG_HOLE_DIS As Single
    Public ReadOnly Property LUG_HOLE_DIS As Single
        Get
            LUG_HOLE_DIS = _LUG_HOLE_DIS
        End Get
    End Property
    Private _LUG_ROD_DIA As Single
    Public ReadOnly Property LUG_ROD_DIA As Single
        Get
            LUG_ROD_DIA = _LUG_ROD_DIA
        End Get
    End Property
    Private _LUG_ROD_DIA_FRA As String
    Public ReadOnly Property LUG_ROD_DIA_FRA As String
        Get
            LUG_ROD_DIA_FRA = _LUG_ROD_DIA_FRA
        End Get
    End Property
    ''' <summary>
    ''' Holds 3 or 4 after construction, or 0 when the pressure is NaN.
    ''' </summary>
    Private _LUG_QTY As Single
    Public ReadOnly Property LUG_QTY As Single
        Get
            LUG_QTY = _LUG_QTY
        End Get
    End Property


    '+++ privates to store for repeated code
    Private _MountingDia As Single
    ''' <summary>
    ''' _MountingDia and _Rise are set only when a row matches. With no match, the front view starts
    ''' at x = 0.
    ''' </summary>
    Private _Rise As Single


    '+++ METHODS +++

    Public Sub New(mMountingDia As String, mNomPipeDia As String, mWorkingPressure As Single)
        'constructor to the db
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'return the part based on diameter of mounting and nominal diameter of pipe
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mMountingDia:          20, 25, 32, 40, 50, 65, 80, 100, 120, 140, 160, 180, 200, 250, 300
        'mNomPipeDia:	        15, 20, 25, 32, 40, 50, 65, 80, 100
        'mWorkingPressure:      150,300
        '----------------------------------------------------------------------------------------------------
        'RETURN:
        'LUG_WD:                width of lug (1 , 1.19 , 1.5 , 1.75 , 2.5 , 3 ,  3.5 , 4.38 , 6.38 , 7.25 , 7.88 , 8.38 , 8.88 , 10.88 , 13.63)
        'LUG_HT:                height of lug (1.75 , 1.75, 2, 2.5, 3, 3.5, 4, 5, 6.5, 7.5, 8.25, 9.25,  10.88 , 13.25 , 16)
        'LUG_TH:                thickness of lug (0.31, 0.5, 0.5, 0.63, 0.75, 0.75, 0.75, 1, 1, 1.25, 1.25,  1.25, 1.88, 1.88, 2.5)
        'LUG_HOLE_DIA:          diameter of lug holes (0.53 , 0.53 , 0.72 , 0.91 , 1.16 , 1.41 , 1.66 , 2.0 , 2.53 , 3.09 , 3.5 , 3.5 , 3.5 , 4.5 , 6)
        'LUG_HOLE_DIS:          distance of lug holes (0.81 , 0.81, 1 , 1.16 , 1.34, 1.94 , 2.19 , 2.56 , 3.66 , 4.88 , 5.56 , 6.06 , 6.06 , 8.06 , 9.63)
        'LUG_ROD_DIA:           diameter of lug rod (0.25 , 0.25 , 0.375 , 0.5 , 0.5, 0.625 , 0.625 , 0.875 , 1.25 , 1.5 , 1.5 , 1.5 , 2 , 2.5 , 2.5)
        'LUG_ROD_DIA_FRA:       fraction of lug rod hole (0.25 , 0.25, 0.375 , 0.5 , 0.5, 0.625 , 0.625 , 0.875 , 1.25 , 1.5 , 1.5 , 1.5 , 2 , 2.5 , 2.5)
        'Rise:                  actual distance (8.04 , 8.04 , 8.04 , 12.59 , 12.59 , 12.59 , 12.59 , 18.73 , 18.73 , 23.5 , 23.5 , 31.93 , 31.94 , 44.86 , 63.96 )
        'MTHCenterDia:          catalog diameter (20 , 25 , 32 , 40.5 , 50.5 , 63, 75.5 , 100.5 , 125 , 150 ,  175.8 , 199.5 , 226 , 287 , 350)
        '----------------------------------------------------------------------------------------------------
        'COMMENT: no. of lugs depends on pipe size
        'LUG_QTY:              150# no. of lugs (3 , 3 , 4 , 4 , 4 , 4 , 4, 4 , 4 , 4 , 4 , 4 , 4 , 4 , 4)
        'LUG_QTY:              300#  no. of lugs (4 , 4 , 4 , 4 , 4 , 4 , 4, 4 , 4 , 4 , 4 , 4 , 4 , 4 , 4)
        '----------------------------------------------------------------------------------------------------

        Dim dsReturnDS As DataSet = New DataSet("ReturnDataSet")
        Dim dtReturnDT As DataTable = New DataTable("ReturnTable")
        Dim Utility As New Utilities
        Dim numRows As Integer

        'empty sql string
        Dim SQLString As String

        SQLString = "SELECT * FROM tblFLEXmaster_Lugs"

        Dim SQLWhere As String = " WHERE (NominalPipeID = '" & mNomPipeDia & "')"

        Dim fexSQL As String = SQLString & SQLWhere

        dsReturnDS = Utility.GetDataSetMSaccess(AppDomain.CurrentDomain.BaseDirectory & Globals.db_FLEXmaster, fexSQL)
        dtReturnDT = dsReturnDS.Tables(0)

        'Check if the returned record is empty or not (have record or not)
        numRows = dtReturnDT.Rows.Count

        If numRows > 0 Then

            'get the values from database for variables
            _LUG_WD = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_WD"), "Number"))
            _LUG_HT = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_HT"), "Number"))
            _LUG_TH = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_TH"), "Number"))
            _LUG_HOLE_DIA = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_HOLE_DIA"), "Number"))
            _LUG_HOLE_DIS = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_HOLE_DIS"), "Number"))
            _LUG_ROD_DIA = CSng(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_ROD_DIA"), "Number"))
            _LUG_ROD_DIA_FRA = CStr(Utility.Validate(dtReturnDT.Rows(0).Item("LUG_ROD_DIA_FRA"), "Text"))
            _MountingDia = CSng(mMountingDia)
            ' Rise is the mounting radius minus the square root of its square less the squared
            ' half lug width. For example, diameter 20 and width 1 give 10 - Sqrt(100 - 0.25) = 10
            ' - 9.98749 = 0.01251. The string diameter is converted implicitly under Option
            ' Strict Off, so a non-numeric value throws. A half width larger than the radius
            ' makes Math.Sqrt return NaN, and that NaN carries into the front view.
            _Rise = CDbl(mMountingDia) / 2 - Math.Sqrt(((mMountingDia / 2) ^ 2) - ((_LUG_WD / 2) ^ 2))
        End If

        'COMMENT: select case for 150 or 300 pounds
        Select Case CSng(mWorkingPressure)
            ' Up to and including 150, sizes below 10 take 3 lugs and all others take 4. A NaN
            ' pressure matches neither case, so LUG_QTY stays 0. CSng throws for a non-numeric
            ' size.
            Case Is <= 150
                'COMMENT: no. of lugs depends on pipe size < 2inch

                If CSng(mNomPipeDia) < 10 Then
                    _LUG_QTY = 3
                Else
                    _LUG_QTY = 4
                End If

            ' Above 150 the threshold drops to size 5, so only sizes below 5 take 3 lugs.
            Case Is > 150

                'COMMENT: no. of lugs depends on pipe size
                If CSng(mNomPipeDia) < 5 Then
                    _LUG_QTY = 3
                Else
                    _LUG_QTY = 4
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Same rules as the database constructor, but reads the first row of mLugData matching the
    ''' pipe size. mWorkingPressure only sets LUG_QTY.
    ''' </summary>
    Public Sub New(mMountingDia As String, mNomPipeDia As String, mWorkingPressure As Single, ByRef mLugData As DataTable)
        'constructor to the in-memory datatable
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'return the part based on diameter of mounting and nominal diameter of pipe
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mMountingDia:          20, 25, 32, 40, 50, 65, 80, 100, 120, 140, 160, 180, 200, 250, 300
        'mNomPipeDia:	        15, 20, 25, 32, 40, 50, 65, 80, 100
        'mWorkingPressure:       150,300 - this is used to compute the number fasteners
        '----------------------------------------------------------------------------------------------------

        'local variables
        Dim dsReturnDS As DataSet = New DataSet("ReturnDataSet")
        Dim dtReturnDT As DataTable = New DataTable("ReturnTable")
        Dim Utility As New Utilities
        Dim numRows As Integer


        'filter the in-memory table to get the record
        Dim SQL_Where As String = "(NominalPipeID = '" & Replace(mNomPipeDia, "'", "''") & "')"
        Dim recordSet As DataRow() = mLugData.Select(SQL_Where)

        'Check if the returned record is empty or not (have record or not)
        numRows = recordSet.GetLength(0)

        If numRows > 0 Then
            'COMMENT: get the values from database
            _LUG_WD = CSng(Utility.Validate(recordSet(0).Item("LUG_WD"), "Single"))
            _LUG_HT = CSng(Utility.Validate(recordSet(0).Item("LUG_HT"), "Single"))
            _LUG_TH = CSng(Utility.Validate(recordSet(0).Item("LUG_TH"), "Single"))
            _LUG_HOLE_DIA = CSng(Utility.Validate(recordSet(0).Item("LUG_HOLE_DIA"), "Single"))
            _LUG_HOLE_DIS = CSng(Utility.Validate(recordSet(0).Item("LUG_HOLE_DIS"), "Single"))
            _LUG_ROD_DIA = CSng(Utility.Validate(recordSet(0).Item("LUG_ROD_DIA"), "Single"))
            _LUG_ROD_DIA_FRA = CStr(Utility.Validate(recordSet(0).Item("LUG_ROD_DIA_FRA"), "Text"))
            _MountingDia = CSng(mMountingDia)
            ' Same Rise rule as the database constructor: diameter 20 and width 1 give 0.01251, a
            ' non-numeric diameter throws, and a half width above the radius gives NaN.
            _Rise = CDbl(mMountingDia) / 2 - Math.Sqrt(((mMountingDia / 2) ^ 2) - ((_LUG_WD / 2) ^ 2))
        End If

        'COMMENT: select case for 150 or 300 pounds
        Select Case CSng(mWorkingPressure)
            ' Same quantity rule as the database constructor: at 150 or less, sizes below 10 take
            ' 3 lugs; above 150, only sizes below 5 take 3. NaN matches neither case and leaves 0.
            Case Is <= 150

                'COMMENT: no. of lugs depends on pipe size <2Inch
                If CSng(mNomPipeDia) < 10 Then
                    _LUG_QTY = 3
                Else
                    _LUG_QTY = 4
                End If

            Case Is > 150
                'COMMENT: no. of lugs depends on pipe size
                If CSng(mNomPipeDia) < 5 Then
                    _LUG_QTY = 3
                Else
                    _LUG_QTY = 4
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Draws the lug about mInsPoint, turned by mAngle, in the front or right view.
    ''' </summary>
    Public Sub Parts_DrawLug(ByRef mGR As Graphics, mPen As Pen, mInsPoint As PointF, mAngle As Single, mView As Globals.DrawingView)
        'to draw lug
        '----------------------------------------------------------------------------------------------------
        'PURPOSE:
        'draw lug
        '----------------------------------------------------------------------------------------------------
        'INPUT:
        'mGR:               specify the variable which is a DrawingArea
        'mInsPoint:         specify the center of lug
        'mAngle:            specify the angle of the lug
        'mView:             specify the view to draw
        '----------------------------------------------------------------------------------------------------
        'REVISION DATE: 07/11/12
        '----------------------------------------------------------------------------------------------------

        'new local variables
        Dim I As GraphicsState
        Dim Utility As New Utilities
        Dim DU As New DrawingUtilities

        Dim pnt1 As PointF
        Dim pnt2 As PointF

        'select case for four cases
        Select Case mView
            ' Only the front and right views draw anything. Save and Restore sit inside each case,
            ' so any other view leaves the graphics state untouched.
            Case Globals.DrawingView.viewFront

                'COMMENT: Save the graphic state
                I = mGR.Save
                mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)
                mGR.RotateTransform(mAngle)

                'draw the height of the lug
                pnt1.X = _MountingDia / 2 - _Rise
                pnt1.Y = _LUG_WD / 2

                ' The straight sides stop half a width short of LUG_HT because the semicircular
                ' tip, of radius LUG_WD/2, makes up the rest. For example, width 1 and height 1.75
                ' give 1.25 of side plus 0.5 of tip.
                pnt2.X = pnt1.X + _LUG_HT - _LUG_WD / 2
                pnt2.Y = pnt1.Y

                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                pnt1.X = _MountingDia / 2 - _Rise
                pnt1.Y = -(_LUG_WD / 2)

                pnt2.X = pnt1.X + _LUG_HT - _LUG_WD / 2
                pnt2.Y = pnt1.Y

                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                '----------------------------------------------------------------------
                'draw half of circle at top
                pnt1.X = _MountingDia / 2 - _Rise + _LUG_HT - _LUG_WD / 2
                pnt1.Y = 0

                DU.DrawArc(mGR, mPen, pnt1, _LUG_WD / 2, 270, 180)

                'draw circle in middle (z)
                pnt1.X = _MountingDia / 2 - _Rise + _LUG_HT - _LUG_HOLE_DIS
                pnt1.Y = 0

                DU.DrawArc(mGR, mPen, pnt1, _LUG_HOLE_DIA / 2, 0, 360)

                'draw inside of circle (rect)
                Dim LugNut As New Part_Nut(_LUG_ROD_DIA_FRA)
                LugNut.DrawNut(mGR, mPen, pnt1, 0, Globals.DrawingView.viewFront)

                mGR.Restore(I)

            Case Globals.DrawingView.viewRight

                'COMMENT: save the graphic state
                I = mGR.Save
                mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)
                mGR.RotateTransform(mAngle)

                'COMMENT: draw side view of lug
                pnt1.X = -(_LUG_TH / 2)
                pnt1.Y = 0

                pnt2.X = _LUG_TH / 2
                pnt2.Y = pnt1.Y

                DU.DrawLine(mGR, mPen, pnt1, pnt2)

                pnt1.X = -(_LUG_TH / 2)
                pnt1.Y = 0

                pnt2.X = -(_LUG_TH / 2)
                pnt2.Y = _LUG_HT

                DU.DrawLine(mGR, mPen, pnt1, pnt2)


                pnt1.X = _LUG_TH / 2
                pnt1.Y = 0

                pnt2.X = _LUG_TH / 2
                pnt2.Y = _LUG_HT

                DU.DrawLine(mGR, mPen, pnt1, pnt2)


                pnt1.X = -(_LUG_TH / 2)
                pnt1.Y = _LUG_HT

                pnt2.X = _LUG_TH / 2
                pnt2.Y = pnt1.Y

                DU.DrawLine(mGR, mPen, pnt1, pnt2)


                'draw the line through the hole in side view
                pnt1.X = -_LUG_TH
                pnt1.Y = _LUG_HT - _LUG_HOLE_DIS

                pnt2.X = _LUG_TH
                pnt2.Y = pnt1.Y

                DU.DrawLine(mGR, mPen, pnt1, pnt2)


                mGR.Restore(I)
        End Select

    End Sub
End Class
