Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Data


Public Class Bellow

    '------------------------------------------------------------------------------
    ' private members
    '------------------------------------------------------------------------------
    Private _NominalPipeID As String = ""
    ''' <summary>
    ''' Outside diameter found by GetNominalPipeOD from the nominal size text. A size missing from
    ''' that table leaves it 0, and the weld pipe pieces and the liner take their heights from this
    ''' value.
    ''' </summary>
    Private _NominalPipeOD As Single
    ''' <summary>
    ''' Set only by ReadBellowInfo from the matched catalogue row. AddWeldEndPiece uses it for the
    ''' pipe wall height and AddFlowLiner for the liner clearance, so both see 0 until
    ''' ReadBellowInfo has found a row.
    ''' </summary>
    Private _NominalPipeWallThickness As Single
    Private _WorkingPressure As Integer
    ''' <summary>
    ''' Both constructors set this to 1.5 × working pressure and store it as an Integer, so VB
    ''' rounds half to even. For example, 100 gives 150, and 15 gives 22.5, which is stored as 22.
    ''' </summary>
    Private _TestPressure As Integer
    ''' <summary>
    ''' Pressure class that ReadBellowInfo uses, together with NominalPipeID, to filter
    ''' XML_BellowInfo. The argument constructor derives it with GetNominalWorkingPressure; the
    ''' Properties constructor takes the stored value as is.
    ''' </summary>
    Private _NominalWorkingPressure As Integer
    Private _Temperature As Integer
    Private _Media As String = ""
    ''' <summary>
    ''' Base convolution count from the catalogue row, the stored properties or the constructor.
    ''' InitializeBellow scales it into _Convolutions_Cal each time it runs, and UpdateProperties
    ''' saves this base value, not the scaled one.
    ''' </summary>
    Private _Convolutions As Integer
    ''' <summary>
    ''' Count actually used for face length, drawing, sheet length and the limit check. The
    ''' Convolutions property returns this field but writes both fields, so assigning it also resets
    ''' the base.
    ''' </summary>
    Private _Convolutions_Cal As Integer
    ''' <summary>
    ''' Limit tested at the end of InitializeBellow. It comes from 1.5 × the second catalogue row's
    ''' count in ReadBellowInfo, or from 1.5 × _Convolutions when values are modified; stored as an
    ''' Integer, 10 gives 15 and 9 gives 14.
    ''' </summary>
    Private _Convolutions_Max As Integer
    ''' <summary>
    ''' Half of BellowOD minus BellowID, for example (5 − 4) / 2 = 0.5. DrawCorugations uses it as
    ''' the height of every convolution.
    ''' </summary>
    Private _Convolutions_Depth As Single
    Private _BellowID As Single
    Private _BellowOD As Single
    Private _BellowMaterial As String = ""
    Private _BellowMaterialDesc As String = ""
    ''' <summary>
    ''' Plain collar length at each end. InitializeBellow picks it for each fitting combination, and
    ''' DrawEndFittings, the liner length and the BOM sheet-length text read it.
    ''' </summary>
    Private _BellowCollarLength1 As Single
    Private _BellowCollarLength2 As Single
    ''' <summary>
    ''' GenerateBOM adds one sheet item per ply, numbered from 1, so 0 plies produce no sheet items.
    ''' </summary>
    Private _Plies As Integer
    Private _MaterialThickness As Single
    Private _CollarThickness As Single = 0.001
    Private _CollarLength As Single = 0.75
    Private _SheetSize As String = ""
    ''' <summary>
    ''' _BFL is the catalogue face length. It is used only to derive the pitch when values are not
    ''' modified, and is rebuilt from pitch × count when they are. _BFL_Cal is always recomputed as
    ''' pitch × calculated count, and it is the length every total and drawing uses.
    ''' </summary>
    Private _BFL, _BFL_Cal As Single
    ''' <summary>
    ''' _TotalAssemblyLength is the length the user asked for when values are modified. Otherwise
    ''' InitializeBellow overwrites it with _TotalAssemblyLength_Cal, the smallest length the chosen
    ''' fittings allow with their default gaps.
    ''' </summary>
    Private _TotalAssemblyLength, _TotalAssemblyLength_Cal As Single
    ''' <summary>
    ''' Either taken from the user (modified values) or derived as catalogue face length over
    ''' catalogue count, e.g. 6 / 12 = 0.5.
    ''' </summary>
    Private _ConvolutionPitch As Single
    ''' <summary>
    ''' Pitch / 4 minus material thickness, e.g. 0.5 / 4 − 0.01 = 0.115. The drawing uses plain
    ''' pitch / 4 instead.
    ''' </summary>
    Private _ConvolutionRadius As Single
    ''' <summary>
    ''' Material length per convolution: 2 × (π × radius + OD − ID − 2 × radius − 2 × thickness).
    ''' With OD 5, ID 4, radius 0.115 and thickness 0.01, that is 2 × (0.3613 + 0.75) ≈ 2.22;
    ''' GenerateBOM multiplies it by the count.
    ''' </summary>
    Private _ConvolutionMatLength As Single
    Private _RequiredDeflection As Single
    ''' <summary>
    ''' _AxialCompress is the catalogue compression and _AxialCompress_Cal the requested one; their
    ''' ratio scales the convolution count. Setting the AxialCompress property writes both, so the
    ''' ratio becomes 1 until ReadBellowInfo reloads the catalogue value.
    ''' </summary>
    Private _AxialCompress, _AxialCompress_Cal As Single
    Private _AxialExtension As Single
    Private _Lateral As Single
    Private _Angular As Single
    Private _WheelDIMInner As String = ""
    Private _WheelDIMOuter As String = ""
    Private _WheelDIMSpace As String = ""
    Private _ExtentionRatio As Single
    ''' <summary>
    ''' Requested compression over catalogue compression, e.g. 1.5 / 1.2 = 1.25. It is recomputed
    ''' only when values are not modified.
    ''' </summary>
    Private _CalcRatio As Single
    Private _ListPrice, _NetPrice As Single
    Private _TotalCost, _LabourCost As Single
    ''' <summary>
    ''' Row count from the last ReadBellowInfo query. When it is 0 and values are not modified,
    ''' InitializeBellow adds a pressure message and stops.
    ''' </summary>
    Private _NumberOfRecordsFromBatabase As Integer
    ''' <summary>
    ''' Drawing scale. Each fitting branch in InitializeBellow sets it to DocumentImageSize.Height
    ''' divided by a flange mO (or BellowOD when no flange is involved), times 0.33. DrawBellow
    ''' scales by it, and the pens and page offsets divide by it.
    ''' </summary>
    Private _SF As Single
    ''' <summary>
    ''' Fitting codes drive every Select Case in the calculation, drawing, description and BOM code.
    ''' A code outside the listed cases skips its branch, so gaps, lengths and _SF keep their
    ''' earlier values.
    ''' </summary>
    Private _Fitting1Type As String = "RF150"
    ''' <summary>
    ''' Rating-and-face text placed into the flange item number by GenerateBOM, e.g. "150RF"; it is
    ''' empty for weld and no-fitting ends.
    ''' </summary>
    Private _Fitting1TypeEx As String = ""
    Private _Fitting1Description As String = ""
    Private _Fitting2Type As String = "RF150"
    Private _Fitting2TypeEx As String = ""
    Private _Fitting2Description As String = ""
    Private _CustomNotes As String = ""
    ''' <summary>
    ''' Distance between each bellow face and its end fitting. InitializeBellow first resets both to
    ''' _GapMin, then each fitting branch sets its final values.
    ''' </summary>
    Private _Gap1, _Gap2 As Single
    ''' <summary>
    ''' Range for a plain gap next to a flange or a no-fitting end. When a gap exceeds _GapMax, the
    ''' length checks require room for a band, and DrawEndFittings draws a pipe piece plus band
    ''' instead of a plain collar.
    ''' </summary>
    Private _GapMin As Single = 0.125
    Private _GapMax As Single = 0.3125
    ''' <summary>
    ''' Subtracted from flange mY plus gap to get the collar or pipe length inside a flange, e.g. 1
    ''' + 0.125 − 0.25 = 0.875.
    ''' </summary>
    Private _GapFlangeWeld As Single = 0.25
    ''' <summary>
    ''' Length of the pipe piece at each end. Zero means no pipe, which the liner length,
    ''' AddFlowLiner, DrawBellow and GenerateBOM all test for.
    ''' </summary>
    Private _GapPipe1, _GapPipe2 As Single
    ''' <summary>
    ''' Minimum pipe length at a weld end. A weld end adds it once to the minimum total length, so
    ''' two weld ends add 3.
    ''' </summary>
    Private _GapPipeMin As Single = 1.5
    ''' <summary>
    ''' Band length and flange-to-band spacing. Together they set the smallest assembly that can
    ''' hold a pipe piece when a gap is larger than _GapMax.
    ''' </summary>
    Private _GapBandMin As Single = 0.75
    Private _GapFlangeToBandMin As Single = 1
    ''' <summary>
    ''' When True, the user's length, count, pitch and bellow geometry are kept and checked against
    ''' the minimum. When False, ReadBellowInfo replaces them from the catalogue and
    ''' InitializeBellow sets the length to the calculated minimum.
    ''' </summary>
    Private _ModifyValues As Boolean
    ''' <summary>
    ''' With modified values, True splits the spare length evenly over both gaps. False keeps one
    ''' end at its minimum gap and gives the rest to the other; the first end keeps it in most
    ''' pairs, but a weld first end with a flange second end is the other way round.
    ''' </summary>
    Private _EqualGaps As Boolean

    ''' <summary>
    ''' Collection this object was loaded from. UpdateProperties replaces it with a fresh collection
    ''' built from the current state.
    ''' </summary>
    Private _ProductProperties As Properties
    Private _MaterialType As String = ""
    Private _MaterialTypeDesc As String = ""
    ''' <summary>
    ''' Flange data objects built in InitializeBellow from XML_FlangeInfo by type, material and
    ''' size; the calculation reads their mY and mO. Under a flange first end, _CurrentFlange1 is
    ''' also read in the weld and no-fitting second-end branches.
    ''' </summary>
    Private _CurrentFlange1 As Part_Flange
    Private _CurrentFlange2 As Part_Flange

    ''' <summary>
    ''' Points in the bellow drawing coordinates. DrawBellow and DrawEndFittings write them, and
    ''' DrawDimensions and the tie rod code read them, so they are current only during and after a
    ''' drawing pass.
    ''' </summary>
    Private DIMS As Dimensions
    ''' <summary>
    ''' SetPens fills this from _SF at the end of InitializeBellow. Every drawing routine takes its
    ''' pens from here, so a calculation must have reached that call before any Generate method
    ''' draws.
    ''' </summary>
    Private PENS As DrawingPens
    ''' <summary>
    ''' Collects input and data errors from GetNominalWorkingPressure and InitializeBellow. Unlike
    ''' LastCalculationError, InitializeBellow never clears it, so messages accumulate across calls.
    ''' </summary>
    Private _mxErrors As String

    ''' <summary>
    ''' Replaced only by a GenerateBOM run that reaches its end. GetTotalCost sums its parts.
    ''' </summary>
    Private _BOMCollection As AssemblyPartCollection

    '------------------------------------------------------------------------------
    ' public members
    '------------------------------------------------------------------------------
    Public FONTS As TextFonts

    ''' <summary>
    ''' Tie rods or limit rods add lugs, nuts and rods to the drawing and to the BOM, but only when
    ''' both end fittings have the same type. The shroud and liner flags add suffixes to
    ''' PreviewImageName, and the liner flag also makes DrawBellow call AddFlowLiner.
    ''' </summary>
    Public OptionsTieRods As Boolean
    Public OptionsLimitRods As Boolean
    Public OptionsShroud As Boolean
    Public OptionsLiner As Boolean
    ''' <summary>
    ''' Written by AddFlowLiner while drawing with the liner option on, not by InitializeBellow, so
    ''' these values are current only after such a drawing.
    ''' </summary>
    Public OptionsLinerSheetThickness As Single
    Public OptionsLinerOD As Single
    ''' <summary>
    ''' Set at the end of InitializeBellow from face length plus both end lengths, minus compression
    ''' and extension.
    ''' </summary>
    Public OptionsLinerLength As Single
    ''' <summary>
    ''' For end 1, this changes the preview image code and, when gap 1 is within _GapMax, makes
    ''' DrawEndFittings draw a floating flange piece instead of a collar. It also suppresses the
    ''' flange 1 weld gap dimension.
    ''' </summary>
    Public OptionsFlotFlange As Boolean
    ''' <summary>
    ''' Cleared at the start of each InitializeBellow and appended to by the length checks, the
    ''' convolution limit check and the drawing routines. A drawing pass can therefore add messages
    ''' after the calculation has finished.
    ''' </summary>
    Public LastCalculationError As String = ""
    ''' <summary>
    ''' Rebuilt by GetFittingDescription from the two fitting codes and the option suffixes. The
    ''' default equals the name built for two FF150 ends with no options.
    ''' </summary>
    Public PreviewImageName As String = "PREV_FIT_FL15FF-FL15FF"
    Public EJMAresaults_1_Labels As String
    Public EJMAresaults_1_Values As String
    Public EJMAresaults_2_Labels As String
    Public EJMAresaults_2_Values As String

    ''' <summary>
    ''' Pipe growth inputs loaded by the Properties constructor, copied there into the global ATTR
    ''' settings, and written back by UpdateProperties.
    ''' </summary>
    Public Thermo_PipeRun As Integer = 0
    Public Thermo_PipeMat As String = "matCS"
    Public Thermo_MinTemp As String = "0°F [0°C]"
    Public Thermo_MaxTemp As String = "0°F [0°C]"
    Public Thermo_MinTempID As Integer = 7
    Public Thermo_MaxTempID As Integer = 14
    Public Thermo_Expansion As Single = 0

    ''' <summary>
    ''' A velocity above 100 thickens the liner sheet in AddFlowLiner by √(velocity / 100), e.g. 400
    ''' doubles it.
    ''' </summary>
    Public OptionsLinerVelocity As Single

    '------------------------------------------------------------------------------
    ' data tabes for calculations
    '------------------------------------------------------------------------------
    Public XML_BellowInfo As DataTable
    ''' <summary>
    ''' The caller must assign these tables before ReadBellowInfo, InitializeBellow or any drawing,
    ''' because the catalogue query, Part_Flange and Part_Lug are built from them.
    ''' </summary>
    Public XML_FlangeInfo As DataTable
    Public XML_LugInfo As DataTable

    '------------------------------------------------------------------------------
    ' public properties
    '------------------------------------------------------------------------------
    Property NominalPipeID() As String
        Get
            Return _NominalPipeID
        End Get
        Set(ByVal Value As String)
            _NominalPipeID = Value
        End Set
    End Property
    Property NominalPipeOD() As Single
        Get
            Return _NominalPipeOD
        End Get
        Set(ByVal Value As Single)
            _NominalPipeOD = Value
        End Set
    End Property

    Property NominalWorkingPressure() As Integer
        Get
            Return _NominalWorkingPressure
        End Get
        Set(ByVal Value As Integer)
            _NominalWorkingPressure = Value
        End Set
    End Property
    Property WorkingPressure() As Integer
        Get
            Return _WorkingPressure
        End Get
        Set(ByVal Value As Integer)
            _WorkingPressure = Value
        End Set
    End Property
    Property TestPressure() As Integer
        Get
            Return _TestPressure
        End Get
        Set(ByVal Value As Integer)
            _TestPressure = Value
        End Set
    End Property
    Property Temperature() As String
        Get
            Return _Temperature
        End Get
        Set(ByVal Value As String)
            _Temperature = Value
        End Set
    End Property
    Property Media() As String
        Get
            Return _Media
        End Get
        Set(ByVal Value As String)
            _Media = Value
        End Set
    End Property
    Property Lateral() As Single
        Get
            Return _Lateral
        End Get
        Set(ByVal Value As Single)
            _Lateral = Value
        End Set
    End Property
    Property Angular() As Single
        Get
            Return _Angular
        End Get
        Set(ByVal Value As Single)
            _Angular = Value
        End Set
    End Property
    ''' <summary>
    ''' Getter returns the requested compression. The setter also overwrites the catalogue value,
    ''' which makes the scaling ratio 1 on the next calculation unless ReadBellowInfo runs again
    ''' first.
    ''' </summary>
    Property AxialCompress() As Single
        Get
            Return _AxialCompress_Cal
        End Get
        Set(ByVal Value As Single)
            _AxialCompress_Cal = Value
            _AxialCompress = Value
        End Set
    End Property
    ''' <summary>
    ''' Read-only here; only the constructors set it.
    ''' </summary>
    ReadOnly Property AxialExtension() As Single
        Get
            Return _AxialExtension
        End Get
    End Property
    ''' <summary>
    ''' Fitting types have no setters, so they are fixed once a constructor has set them.
    ''' </summary>
    ReadOnly Property Fitting1Type() As String
        Get
            Return _Fitting1Type
        End Get
    End Property
    ReadOnly Property Fitting1Description() As String
        Get
            Return _Fitting1Description
        End Get
    End Property
    ReadOnly Property Fitting2Type() As String
        Get
            Return _Fitting2Type
        End Get
    End Property
    ReadOnly Property Fitting2Description() As String
        Get
            Return _Fitting2Description
        End Get
    End Property
    ''' <summary>
    ''' Getter returns the calculated count, while the setter writes both fields. ReadBellowInfo
    ''' relies on this to reset the base before InitializeBellow scales it, so repeated calculations
    ''' start from the same base.
    ''' </summary>
    Property Convolutions() As Integer
        Get
            Return _Convolutions_Cal
        End Get
        Set(ByVal Value As Integer)
            _Convolutions_Cal = Value
            _Convolutions = Value
        End Set
    End Property
    Property Plies() As Integer
        Get
            Return _Plies
        End Get
        Set(ByVal Value As Integer)
            _Plies = Value
        End Set
    End Property
    Property CollarThickness() As Single
        Get
            Return _CollarThickness
        End Get
        Set(ByVal Value As Single)
            _CollarThickness = Value
        End Set
    End Property
    Property CollarLength() As Single
        Get
            Return _CollarLength
        End Get
        Set(ByVal Value As Single)
            _CollarLength = Value
        End Set
    End Property
    ''' <summary>
    ''' Getter returns the calculated face length. InitializeBellow recomputes _BFL_Cal from pitch ×
    ''' count, so a value set here lasts only until the next calculation.
    ''' </summary>
    Property BFL() As Single
        Get
            Return _BFL_Cal
        End Get
        Set(ByVal Value As Single)
            _BFL = Value
            _BFL_Cal = Value
        End Set
    End Property
    Property BellowID() As Single
        Get
            Return _BellowID
        End Get
        Set(ByVal Value As Single)
            _BellowID = Value
        End Set
    End Property
    Property BellowOD() As Single
        Get
            Return _BellowOD
        End Get
        Set(ByVal Value As Single)
            _BellowOD = Value
        End Set
    End Property
    Property ConvolutionPitch() As Single
        Get
            Return _ConvolutionPitch
        End Get
        Set(ByVal Value As Single)
            _ConvolutionPitch = Value
        End Set
    End Property
    Property MaterialThickness() As Single
        Get
            Return _MaterialThickness
        End Get
        Set(ByVal Value As Single)
            _MaterialThickness = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the requested length. InitializeBellow replaces it with the calculated minimum
    ''' whenever values are not modified, so afterwards it holds the final length in that mode.
    ''' </summary>
    Property TotalAssemblyLength() As Single
        Get
            Return _TotalAssemblyLength
        End Get
        Set(ByVal Value As Single)
            _TotalAssemblyLength = Value
        End Set
    End Property
    Property ModifyValues() As Boolean
        Get
            Return _ModifyValues
        End Get
        Set(ByVal Value As Boolean)
            _ModifyValues = Value
        End Set
    End Property
    Property EqualGaps() As Boolean
        Get
            Return _EqualGaps
        End Get
        Set(ByVal Value As Boolean)
            _EqualGaps = Value
        End Set
    End Property
    ''' <summary>
    ''' InitializeBellow resets both gaps and recomputes them, so a value set here lasts only until
    ''' the next RefreshCalculations.
    ''' </summary>
    Property Gap1() As Single
        Get
            Return _Gap1
        End Get
        Set(ByVal Value As Single)
            _Gap1 = Value
        End Set
    End Property
    Property Gap2() As Single
        Get
            Return _Gap2
        End Get
        Set(ByVal Value As Single)
            _Gap2 = Value
        End Set
    End Property
    Property CustomNotes() As String
        Get
            Return _CustomNotes
        End Get
        Set(ByVal Value As String)
            _CustomNotes = Value
        End Set
    End Property
    Property MaterialType() As String
        Get
            Return _MaterialType
        End Get
        Set(ByVal Value As String)
            _MaterialType = Value
        End Set
    End Property
    Property MaterialTypeDesc() As String
        Get
            Return _MaterialTypeDesc
        End Get
        Set(ByVal Value As String)
            _MaterialTypeDesc = Value
        End Set
    End Property
    Property BellowMaterial() As String
        Get
            Return _BellowMaterial
        End Get
        Set(ByVal Value As String)
            _BellowMaterial = Value
        End Set
    End Property
    Property BellowMaterialDesc() As String
        Get
            Return _BellowMaterialDesc
        End Get
        Set(ByVal Value As String)
            _BellowMaterialDesc = Value
        End Set
    End Property

    Property ProductProperties() As Properties
        Get
            Return _ProductProperties
        End Get
        Set(ByVal value As Properties)
            _ProductProperties = value
        End Set
    End Property

    Property SheetSize() As String
        Get
            Return _SheetSize
        End Get
        Set(ByVal Value As String)
            _SheetSize = Value
        End Set
    End Property
    Property TotalCost() As Single
        Get
            Return _TotalCost
        End Get
        Set(ByVal Value As Single)
            _TotalCost = Value
        End Set
    End Property
    Property LabourCost() As Single
        Get
            Return _LabourCost
        End Get
        Set(ByVal Value As Single)
            _LabourCost = Value
        End Set
    End Property
    ''' <summary>
    ''' This and the next two properties have no declared type, so they return the structure boxed
    ''' as Object. Callers get a copy, and changes to it do not reach this Bellow.
    ''' </summary>
    ReadOnly Property bellowFONTS()
        Get
            Return FONTS
        End Get
    End Property
    ''' <summary>
    ''' The copy holds the points from the latest drawing pass; before any drawing they are all
    ''' zero.
    ''' </summary>
    ReadOnly Property bellowDIMS()
        Get
            Return DIMS
        End Get
    End Property
    ReadOnly Property bellowPENS()
        Get
            Return PENS
        End Get
    End Property
    ReadOnly Property BOMCollection() As AssemblyPartCollection
        Get
            Return _BOMCollection
        End Get
    End Property
    ''' <summary>
    ''' Accumulated message text; it is Nothing until a message has been added.
    ''' </summary>
    ReadOnly Property mxErrors()
        Get
            Return _mxErrors
        End Get
    End Property
    ''' <summary>
    ''' Scale from the latest calculation; 0 before InitializeBellow has reached a fitting branch.
    ''' </summary>
    ReadOnly Property GetSF() As Single
        Get
            Return _SF
        End Get
    End Property
    ''' <summary>
    ''' Public entry point for the full calculation. Call it after ReadBellowInfo, and again after
    ''' any input changes, because gaps, lengths, fonts, pens and the BOM are all rebuilt inside.
    ''' </summary>
    Public Sub RefreshCalculations()
        InitializeBellow()
    End Sub


    '------------------------------------------------------------------------------
    ' constructors
    '------------------------------------------------------------------------------
    ''' <summary>Constructs Bellow object - blank constructor.</summary>
    Public Sub New()


    End Sub
    ''' <summary>
    ''' Restores a saved bellow from a Properties collection, copying each key only when its value
    ''' is not empty. Missing keys keep the field defaults, e.g. an absent Fitting2Type stays
    ''' "RF150", ModifyValues falls back to False and EqualGaps to True. No calculation happens
    ''' here, so ReadBellowInfo and RefreshCalculations must follow.
    ''' </summary>
    Public Sub New(ByVal mProductProperties As Properties)

        Dim bOK As Boolean = True
        _ProductProperties = mProductProperties

        If mProductProperties.Item("PipeSize") <> "" Then
            ' * Pipe Nominal Size
            _NominalPipeID = _ProductProperties.Item("PipeSize")
            ' GetNominalPipeOD takes a Single, so the size text is converted first, e.g. "2.5"
            ' gives 2.875.
            _NominalPipeOD = GetNominalPipeOD(_NominalPipeID)
        Else
            bOK = False
        End If
        If _ProductProperties.Item("NominalWorkingPressure") <> "" Then
            ' * Pipe Nominal Pressure
            _NominalWorkingPressure = _ProductProperties.Item("NominalWorkingPressure")
        Else
            bOK = False
        End If

        If _ProductProperties.Item("WorkingPressure") <> "" Then
            ' * working pressure
            _WorkingPressure = _ProductProperties.Item("WorkingPressure")
            ' 1.5 × pressure is stored as an Integer with half-to-even rounding, e.g. 15 gives 22.
            _TestPressure = _WorkingPressure * 1.5
        Else
            bOK = False
        End If

        If _ProductProperties.Item("AxialCompression") <> "" Then
            ' * Bellow Axial Compression
            _AxialCompress_Cal = _ProductProperties.Item("AxialCompression")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("AxialExtension") <> "" Then
            ' * Bellow Axial Extension
            _AxialExtension = _ProductProperties.Item("AxialExtension")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Fitting1Type") <> "" Then
            ' * First End Fitting
            _Fitting1Type = _ProductProperties.Item("Fitting1Type")
            ' GetFittingDescription runs here before Fitting2Type and the option flags are loaded,
            ' so this preview name is provisional. It is rebuilt when fitting 2 loads and again at
            ' the start of InitializeBellow.
            GetFittingDescription()
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Fitting2Type") <> "" Then
            ' * 2nd End Fitting
            _Fitting2Type = _ProductProperties.Item("Fitting2Type")
            GetFittingDescription()
        Else
            bOK = False
        End If
        If _ProductProperties.Item("MaterialType") <> "" Then
            ' * End Fitting Material Type
            _MaterialType = _ProductProperties.Item("MaterialType")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("MaterialTypeDesc") <> "" Then
            ' * End Fitting Material Type Description
            _MaterialTypeDesc = _ProductProperties.Item("MaterialTypeDesc")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("MaterialThickness") <> "" Then
            ' * End Fitting Material Thickness
            _MaterialThickness = _ProductProperties.Item("MaterialThickness")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Lateral") <> "" Then
            ' * Bellow Lateral
            _Lateral = _ProductProperties.Item("Lateral")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Angular") <> "" Then
            ' * Bellow Angular
            _Angular = _ProductProperties.Item("Angular")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Temperature") <> "" Then
            ' * Bellow Temperature
            _Temperature = _ProductProperties.Item("Temperature")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Media") <> "" Then
            ' * Conveyed Media
            _Media = _ProductProperties.Item("Media")
        Else
            bOK = False
        End If
        ' Parsed from the stored text as a Boolean; when absent the bellow is treated as new and
        ' catalogue values will replace the geometry.
        If _ProductProperties.Item("ModifyValues") <> "" Then
            ' * Modify Calculated Values
            _ModifyValues = _ProductProperties.Item("ModifyValues")
        Else
            ' * if NO ModifyValues means it is NEW product
            _ModifyValues = False
        End If
        If _ProductProperties.Item("EqualGaps") <> "" Then
            ' Parsed from the stored text; when absent, spare length is split evenly between both
            ' ends.
            _EqualGaps = _ProductProperties.Item("EqualGaps")
        Else
            _EqualGaps = True
        End If

        If _ProductProperties.Item("TotalAssemblyLength") <> "" Then
            ' * Total Assembly Length
            _TotalAssemblyLength = _ProductProperties.Item("TotalAssemblyLength")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("Convolutions") <> "" Then
            ' * Convolutions
            Convolutions() = CSng(_ProductProperties.Item("Convolutions"))
        Else
            bOK = False
        End If
        '------------------------------------------------------------------------------
        If _ProductProperties.Item("ConvolutionPitch") <> "" Then
            ' * Convolution Pitch (Spacing)
            _ConvolutionPitch = _ProductProperties.Item("ConvolutionPitch")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("CollarThickness") <> "" Then
            ' * Collar Thickness - User can set at the time of EDIT product only
            _CollarThickness = _ProductProperties.Item("CollarThickness")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("CollarLength") <> "" Then
            ' * CollarLength
            _CollarLength = _ProductProperties.Item("CollarLength")
        Else
            bOK = False
        End If

        If _ProductProperties.Item("Plies") <> "" Then
            ' * Bellow Material Plys
            _Plies = CSng(_ProductProperties.Item("Plies"))
        Else
            bOK = False
        End If

        ' Notes are optional, so an empty value simply leaves the field empty.
        If _ProductProperties.Item("CustomNotes") <> "" Then
            ' Custom Notes 
            _CustomNotes = _ProductProperties.Item("CustomNotes")
        Else
        End If

        If _ProductProperties.Item("BellowMaterial") <> "" Then
            ' * Bellow Material Type
            _BellowMaterial = _ProductProperties.Item("BellowMaterial")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("BellowID") <> "" Then
            '* Bellow ID
            _BellowID = _ProductProperties.Item("BellowID")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("BellowOD") <> "" Then
            '* Bellow OD
            _BellowOD = _ProductProperties.Item("BellowOD")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("BellowMaterialDesc") <> "" Then
            ' * Bellow Material Type Description
            _BellowMaterialDesc = _ProductProperties.Item("BellowMaterialDesc")
        Else
            bOK = False
        End If

        If _ProductProperties.Item("OptionsTieRods") <> "" Then
            OptionsTieRods = _ProductProperties.Item("OptionsTieRods")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("OptionsLimitRods") <> "" Then
            OptionsLimitRods = _ProductProperties.Item("OptionsLimitRods")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("OptionsShroud") <> "" Then
            OptionsShroud = _ProductProperties.Item("OptionsShroud")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("OptionsLiner") <> "" Then
            OptionsLiner = _ProductProperties.Item("OptionsLiner")
        Else
            bOK = False
        End If
        If _ProductProperties.Item("OptionsFlotFlange") <> "" Then
            OptionsFlotFlange = _ProductProperties.Item("OptionsFlotFlange")
        Else
            bOK = False
        End If


        ' A failure reading any one of the seven pipe growth keys replaces all seven with the
        ' defaults below, so a partly stored set is not kept.
        Try
            ' * Pipe Growth: Piping run, material and min/max temperature
            Thermo_PipeRun = _ProductProperties.Item("Thermo_PipeRun")
            Thermo_PipeMat = _ProductProperties.Item("Thermo_PipeMat")
            Thermo_MinTemp = _ProductProperties.Item("Thermo_MinTemp")
            Thermo_MaxTemp = _ProductProperties.Item("Thermo_MaxTemp")
            Thermo_MinTempID = _ProductProperties.Item("Thermo_MinTempID")
            Thermo_MaxTempID = _ProductProperties.Item("Thermo_MaxTempID")
            ' * Pipe Growth: Expansion constant
            Thermo_Expansion = _ProductProperties.Item("Thermo_Expansion")
        Catch ex As Exception
            ' * Default values when the stored properties have no pipe growth data
            Thermo_PipeRun = 0
            Thermo_PipeMat = "matCS"
            Thermo_MinTemp = "0°C [0°F]"
            Thermo_MaxTemp = "0°C [0°F]"
            Thermo_MinTempID = 7
            Thermo_MaxTempID = 14
            Thermo_Expansion = 0
        End Try
        '-- PRODUCT THERMAL GROWTH  @ class varaiable to global varaiable
        Global.BrinoTec.ATTR.PipeGrowthPipeRun = Thermo_PipeRun
        Global.BrinoTec.ATTR.PipeGrowthPipeMat = Thermo_PipeMat
        Global.BrinoTec.ATTR.PipeGrowthMinTempID = Thermo_MinTempID
        Global.BrinoTec.ATTR.PipeGrowthMaxTempID = Thermo_MaxTempID
        Global.BrinoTec.ATTR.PipeGrowthMinTempTxt = Thermo_MinTemp
        Global.BrinoTec.ATTR.PipeGrowthMaxTempTxt = Thermo_MaxTemp
        Global.BrinoTec.ATTR.PipeGrowthThermoExp = Thermo_Expansion

    End Sub

    ''' <summary>
    ''' Builds a new bellow from separate inputs. An empty or zero argument leaves the field
    ''' default, e.g. an empty fitting type stays "RF150". The total length and equal gaps are taken
    ''' only when mModifyValues is True; otherwise the length stays 0 until InitializeBellow
    ''' computes it.
    ''' </summary>
    Public Sub New(ByVal mNominalPipeID As String, _
                   ByVal mWorkingPressure As Integer, _
                   ByVal mAxialCompression As Single, _
                   ByVal mAxialExtension As Single, _
                   ByVal mFitting1Type As String, _
                   ByVal mFitting2Type As String, _
                   ByVal mModifyValues As Boolean, _
                   ByVal mTotalAssemblyLength As Single, _
                   ByVal mConvolutions As Integer)

        Dim bOK As Boolean = True

        If mNominalPipeID <> "" Then
            ' * Pipe Nominal Size
            _NominalPipeID = mNominalPipeID
            _NominalPipeOD = GetNominalPipeOD(mNominalPipeID)
        Else
            bOK = False
        End If

        If mWorkingPressure > 0 Then
            ' * working pressure
            _WorkingPressure = mWorkingPressure
            ' Integer storage rounds half to even, e.g. 15 × 1.5 = 22.5 is stored as 22.
            _TestPressure = mWorkingPressure * 1.5
            ' * Pipe Nominal Pressure
            _NominalWorkingPressure = GetNominalWorkingPressure(mWorkingPressure)
        Else
            bOK = False
        End If

        ' * Bellow Axial Compression
        If mAxialCompression <> 0 Then
            _AxialCompress_Cal = mAxialCompression
        Else
            bOK = False
        End If
        ' * Bellow Axial Extension
        _AxialExtension = mAxialExtension
        ' * First End Fitting
        If mFitting1Type <> "" Then
            _Fitting1Type = mFitting1Type
        Else
            bOK = False
        End If
        ' * 2nd End Fitting
        If mFitting2Type <> "" Then
            _Fitting2Type = mFitting2Type
        Else
            bOK = False
        End If
        ' * Modify Calculated Values
        If mModifyValues = True Then
            _ModifyValues = mModifyValues
            ' * Total Assembly Length
            _TotalAssemblyLength = mTotalAssemblyLength
            ' * gaps are same
            _EqualGaps = True

        End If

        ' * Convolutions
        _Convolutions_Cal = mConvolutions
        ' Both counts start from the argument. When values are not modified, ReadBellowInfo later
        ' replaces them with the catalogue count.
        _Convolutions = mConvolutions
    End Sub

    ''' <summary>
    ''' Initializes the bellow object.
    ''' </summary>
    ''' ''' <remarks></remarks>
    Private Sub InitializeBellow()
        'definte class var's related to End Fittings
        GetFittingDescription()

        ' Runs the whole calculation. It refreshes the fitting texts, resets the gaps and scales
        ' the convolution count, then derives pitch, face length and convolution geometry. Next it
        ' picks gaps, collar lengths, pipe lengths and _SF for the pair of end fittings, and
        ' finally sets the liner length, checks the convolution limit, builds fonts and pens and
        ' regenerates the BOM. The 0.33 factor declared here multiplies every _SF result. Any Exit
        ' Sub skips everything after it, including SetPens and GenerateBOM.
        Dim NameProperOriantation As Single = 0.33

        'initialized old calculation error for rew calculation
        LastCalculationError = ""

        ' * First End Fitting
        _Gap1 = _GapMin
        ' * 2nd End Fitting
        _Gap2 = _GapMin

        ' * Gap Pipe1
        _GapPipe1 = 0
        ' * Gap Pipe2
        _GapPipe2 = 0

        ' * Bellow Extention Ratio
        _ExtentionRatio = 0.5
        _RequiredDeflection = _AxialCompress_Cal + _AxialExtension

        ' Zero rows means no catalogue entry matched the size and pressure. With catalogue values
        ' required the calculation stops here, while a modified bellow carries on with the user's
        ' geometry.
        If _NumberOfRecordsFromBatabase = 0 Then
            If _ModifyValues = False Then
                _mxErrors &= "Working Pressure exceeds allowable value for " & _NominalPipeOD & " inch nominal size. Reduce Working Pressure and try again." & vbLf
                Exit Sub
            End If
        End If

        ' * Adjust Convolutions
        Dim convoS_db As Single             'convultions - single
        Dim convoI_db As Integer            'convultions - integer
        ' Without modified values, the count is scaled by the compression ratio and the pitch is
        ' catalogue face length over catalogue count. With modified values, the user's pitch ×
        ' calculated count gives the face length, and the limit becomes 1.5 × base count. In both
        ' cases _BFL_Cal is then pitch × calculated count, e.g. 0.5 × 15 = 7.5.
        If _ModifyValues = False Then

            ' Depends on ReadBellowInfo having loaded _AxialCompress and _Convolutions. For
            ' example, requested 1.5 over catalogue 1.2 gives ratio 1.25, and 1.25 × 10
            ' convolutions gives 12.5.
            _CalcRatio = _AxialCompress_Cal / _AxialCompress
            convoS_db = _CalcRatio * _Convolutions
            convoI_db = _CalcRatio * _Convolutions
            ' Assigning to an Integer rounds half to even, so adding 1 whenever the rounded value
            ' fell short turns this into a ceiling. 12.5 rounds to 12 and becomes 13, 12.3 becomes
            ' 13, 12.7 rounds to 13 and stays 13, and an exact 15.0 stays 15.
            If convoS_db > convoI_db Then
                _Convolutions_Cal = convoI_db + 1
            Else
                _Convolutions_Cal = convoI_db
            End If

            ' * Convolution Pitch
            _ConvolutionPitch = _BFL / _Convolutions

        Else
            ' * Bellow Face Length
            _BFL = _ConvolutionPitch * _Convolutions_Cal


            ' * Maximum Convolutions
            _Convolutions_Max = 1.5 * _Convolutions

        End If

        'I had to recalculate _BFL because it is different in ModifyValues false or true
        _BFL_Cal = _ConvolutionPitch * _Convolutions_Cal


        ' * Convolution Depth
        _Convolutions_Depth = (_BellowOD - _BellowID) / 2

        ' * Convolution Radius
        _ConvolutionRadius = (_ConvolutionPitch / 4) - _MaterialThickness
        ' * Convolution Material Length
        _ConvolutionMatLength = 2 * (Math.PI * _ConvolutionRadius + (_BellowOD - _BellowID - 2 * _ConvolutionRadius - 2 * _MaterialThickness))

        ' * calculate Total Assembly Length (calculated value write in textbox)
        Select Case _Fitting1Type
            ' Flange first end. Its data is loaded by type, material and size, and an mO of 0
            ' means the flange was not found. Flange 1 missing is reported but the calculation
            ' continues, whereas flange 2 missing further down stops it.
            Case "FF150", "FF300", "RF150", "RF300"         ' * Import FLange data
                _CurrentFlange1 = New Part_Flange(_Fitting1Type, _
                                                  _MaterialType, _
                                                  _NominalPipeID, _
                                                  XML_FlangeInfo)
                Dim fdf1 As String

                With _CurrentFlange1
                    If .mO = 0 Then
                        fdf1 = "Flange 1 data for nominal pipe " & _NominalPipeID & " not found. " & _
                              "Select <WELD> or <NONE> for end fitting."
                        _mxErrors &= fdf1 & vbLf
                    End If
                End With

                Dim SF1 As Single
                Dim SF2 As Single

                ' The second fitting decides which total-length formula applies. Each branch sets
                ' the minimum length, then either checks the user's length (modified) or adopts
                ' the minimum (not modified).
                Select Case _Fitting2Type
                    Case "FF150", "FF300", "RF150", "RF300" ' * Import FLange data
                        _CurrentFlange2 = New Part_Flange(_Fitting2Type, _
                                                          _MaterialType, _
                                                          _NominalPipeID, _
                                                          XML_FlangeInfo)
                        ' Missing flange 2 data stops the calculation here, so _SF, pens, liner
                        ' length and the BOM keep their earlier values.
                        If _CurrentFlange2.mO = 0 Then
                            fdf1 = "Flange 2 data for nominal pipe " & _NominalPipeID & " not found. " & _
                                  "Select <WELD> or <NONE> for end fitting."
                            _mxErrors &= fdf1 & vbLf
                            Exit Sub
                        End If
                        ' Minimum length with both gaps at _GapMin. For example, face 7.5 and mY 1
                        ' on each flange give 7.5 + 1 + 1 + 0.125 + 0.125 = 9.75.
                        _TotalAssemblyLength_Cal = _BFL_Cal _
                                                 + _CurrentFlange1.mY _
                                                 + _CurrentFlange2.mY _
                                                 + _Gap1 _
                                                 + _Gap2

                        ' A requested length shorter than the minimum only adds a message; gaps
                        ' and collars then keep the values from the reset above.
                        If _ModifyValues = True Then
                            ' * Total Assembly Length
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then

                                ' * First End Fitting
                                If _EqualGaps = True Then
                                    ' Spare length is split evenly. A requested 10 gives (10 − 7.5
                                    ' − 2) / 2 = 0.25, which is within _GapMax, so the pipe
                                    ' lengths are zeroed below and the collars stay at 1 + 0.25 −
                                    ' 0.25 = 1.0.
                                    _Gap1 = (_TotalAssemblyLength - _BFL_Cal _
                                                                  - _CurrentFlange1.mY _
                                                                  - _CurrentFlange2.mY) / 2
                                    _Gap2 = _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                                    ' * Gap Pipe2
                                    _GapPipe2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _GapPipe1
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapPipe2

                                    ' A gap above _GapMax needs room for a band at both ends. With
                                    ' length 12, face 7.5 and mY 1 each, the gap is 1.25; xal1 =
                                    ' 7.5 + 2 × 1.75 + 2 = 13 and xal2 = 7.5 + 0.625 + 2 = 10.125.
                                    ' So 12 is rejected, and lengths up to 10.125 or from 13 are
                                    ' accepted.
                                    If _Gap1 > _GapMax Then
                                        Dim xal1 As Single
                                        Dim xal2 As Single

                                        xal1 = _BFL_Cal + 2 * (_GapBandMin + _GapFlangeToBandMin) + (_CurrentFlange1.mY + _CurrentFlange2.mY)       'gap max - with 2 bllows collars lengths (_GapBandMin)
                                        xal2 = _BFL_Cal + 2 * _GapMax + (_CurrentFlange1.mY + _CurrentFlange2.mY)                                   'gap max - with pipe 

                                        ' At or above xal1, the collars shrink to the band length
                                        ' and the pipe pieces keep the lengths set above.
                                        If _TotalAssemblyLength < (xal1) Then
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " & xal1 & """ or less/equal " & xal2 & """" & vbLf
                                        Else
                                            ' * Bellow Collar Length1
                                            _BellowCollarLength1 = _GapBandMin
                                            ' * Bellow Collar Length2
                                            _BellowCollarLength2 = _GapBandMin
                                        End If
                                    Else
                                        ' * Gap Pipe1
                                        _GapPipe1 = 0
                                        ' * Gap Pipe2
                                        _GapPipe2 = 0
                                    End If
                                Else
                                    ' Unequal gaps keep gap 1 at _GapMin and give the rest to gap
                                    ' 2. A requested 11 gives 11 − 7.5 − 2 − 0.125 = 1.375.
                                    _Gap1 = _GapMin
                                    _Gap2 = _TotalAssemblyLength - _BFL_Cal - _CurrentFlange1.mY - _CurrentFlange2.mY - _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = 0
                                    ' * Gap Pipe2
                                    _GapPipe2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapPipe2

                                    ' When gap 2 exceeds _GapMax, only end 2 needs a band. With
                                    ' the numbers above, xal1 = 1 + 0.125 + 7.5 + 0.75 + 1 + 1 =
                                    ' 11.375, so 11 is rejected; xal2 = 9.9375.
                                    If _Gap2 > _GapMax Then
                                        Dim xal1 As Single
                                        Dim xal2 As Single
                                        xal1 = _CurrentFlange1.mY + _GapMin + _BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange2.mY
                                        xal2 = _CurrentFlange1.mY + _GapMin + _BFL_Cal + _GapMax + _CurrentFlange2.mY

                                        If _TotalAssemblyLength < (xal1) Then
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " & xal1 & """ or less/equal " & xal2 & """" & vbLf
                                        Else
                                            ' * Bellow Collar Length2
                                            _BellowCollarLength2 = _GapBandMin
                                        End If
                                    Else
                                        ' * Gap Pipe2
                                        _GapPipe2 = 0
                                    End If
                                End If
                            Else
                                ' Reports the flange-to-flange minimum, e.g. 9.75 for the numbers
                                ' above.
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' Not modified: the length becomes the minimum, so each gap works out
                            ' to (9.75 − 7.5 − 2) / 2 = 0.125, no pipe pieces are used, and each
                            ' collar is mY + 0.125 − 0.25.
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal

                            ' * First End Fitting
                            'overwrite value when user changed something in edit box
                            _Gap1 = (_TotalAssemblyLength - _BFL_Cal - _CurrentFlange1.mY - _CurrentFlange2.mY) / 2
                            ' * 2nd End Fitting
                            _Gap2 = _Gap1
                            ' * Gap Pipe1
                            _GapPipe1 = 0
                            ' * Gap Pipe2
                            _GapPipe2 = 0

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld
                        End If


                        ' The larger scale wins, so the smaller flange sets it. With height 1000,
                        ' mO 10 gives 33 and mO 8 gives 41.25, so 41.25 is used.
                        SF1 = DocumentImageSize.Height / _CurrentFlange1.mO * NameProperOriantation
                        SF2 = DocumentImageSize.Height / _CurrentFlange2.mO * NameProperOriantation
                        If SF1 > SF2 Then
                            _SF = SF1
                        Else
                            _SF = SF2
                        End If

                    ' Flange first end, weld second end. The minimum is face + mY1 + 2 × 1.5, e.g.
                    ' 7.5 + 1 + 3 = 11.5, and gap 2 is carried entirely by pipe.
                    Case "WELD40"
                        _TotalAssemblyLength_Cal = _BFL_Cal _
                                                 + _CurrentFlange1.mY _
                                                 + (2 * _GapPipeMin)

                        If _ModifyValues = True Then
                            ' * Total Assembly Length
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then

                                ' Even split. A requested 12 gives (12 − 7.5 − 1) / 2 = 1.75, so
                                ' pipe 1 is 1 + 1.75 − 0.25 = 2.5 and pipe 2 is 1.75; the collar
                                ' at end 2 is the band length.
                                If _EqualGaps = True Then

                                    ' * First End Fitting
                                    'This value may be modified somere else and that's why we need following 3 lines of code - valid also for 2nd End Fitting
                                    _Gap1 = (_TotalAssemblyLength - _BFL_Cal - _CurrentFlange1.mY) / 2
                                    ' * 2nd End Fitting
                                    _Gap2 = _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                                    ' * Gap Pipe2
                                    _GapPipe2 = _Gap2

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _GapPipe1
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapBandMin
                                    If _Gap2 < _GapPipeMin Then

                                        Dim _L As Single    'gap1 limit check

                                        _L = _BFL_Cal _
                                            + _GapBandMin _
                                            + _GapFlangeToBandMin _
                                            + _CurrentFlange1.mY _
                                            + _GapPipeMin

                                        If _TotalAssemblyLength < _L Then
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " _
                                                                  & _L & """" & vbLf
                                        Else
                                            ' * Bellow Collar Length2
                                            _BellowCollarLength1 = _GapBandMin
                                        End If

                                    End If
                                Else
                                    ' * Total Assembly Length
                                    _TotalAssemblyLength_Cal = _BFL_Cal + _CurrentFlange1.mY + _GapMin + _GapPipeMin
                                    ' * First End Fitting
                                    _Gap1 = _GapMin
                                    ' * 2nd End Fitting
                                    _Gap2 = _TotalAssemblyLength - _BFL_Cal - _CurrentFlange1.mY - _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = 0
                                    ' * Gap Pipe2
                                    _GapPipe2 = _Gap2

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapBandMin

                                    If _Gap2 < _GapPipeMin Then
                                        If _TotalAssemblyLength < (_CurrentFlange1.mY + _GapMin + _BFL_Cal + _GapPipeMin) Then
                                            Dim xrr As Single
                                            xrr = _CurrentFlange1.mY + _GapMin + _BFL_Cal + _GapPipeMin
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                        End If
                                    End If
                                End If
                            Else
                                ' Reports the flange-plus-weld minimum, e.g. 11.5.
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = (_TotalAssemblyLength - _BFL_Cal - _CurrentFlange1.mY) / 2
                            ' * 2nd End Fitting
                            _Gap2 = _Gap1
                            ' * Gap Pipe1
                            _GapPipe1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                            ' * Gap Pipe2
                            _GapPipe2 = _Gap2

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _GapPipe1
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _GapBandMin
                        End If

                        ' Only flange 1 exists in this pair, so it alone sets the scale.
                        _SF = DocumentImageSize.Height / _CurrentFlange1.mO * NameProperOriantation
                    ' Flange first end, no fitting second end. The minimum is face + mY1 + 0.125 +
                    ' 0.75, e.g. 9.375; gap 2 stays at the band length and gap 1 takes the spare
                    ' length.
                    Case "NONE00", "OTHER0"
                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + _CurrentFlange1.mY + _GapMin + _GapBandMin
                        If _ModifyValues = True Then
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                ' * First End Fitting
                                _Gap1 = _TotalAssemblyLength - _BFL_Cal - _CurrentFlange1.mY - _GapBandMin
                                ' * 2nd End Fitting
                                _Gap2 = _GapBandMin
                                ' * Gap Pipe1
                                _GapPipe1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                                ' * Gap Pipe2
                                _GapPipe2 = 0

                                ' * Bellow Collar Length1
                                _BellowCollarLength1 = _GapPipe1
                                ' * Bellow Collar Length2
                                _BellowCollarLength2 = _GapBandMin
                                ' A gap 1 above _GapMax needs band room next to flange 1;
                                ' otherwise no pipe piece is used and the collar spans the gap.
                                If _Gap1 > _GapMax Then
                                    If _TotalAssemblyLength < (_BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange1.mY + _GapBandMin) Then
                                        Dim xrr As Single
                                        Dim xmx As Single
                                        xrr = _BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange1.mY + _GapBandMin
                                        xmx = _CurrentFlange1.mY + _GapMax + _BFL_Cal + _GapBandMin
                                        LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & _
                                                              """ or less/equal " & xmx & """" & vbLf
                                    End If
                                Else
                                    ' * Gap Pipe1
                                    _GapPipe1 = 0
                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = _GapMin
                            ' * 2nd End Fitting
                            _Gap2 = _GapBandMin
                            ' * Gap Pipe1
                            _GapPipe1 = 0
                            ' * Gap Pipe2
                            _GapPipe2 = 0

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _CurrentFlange1.mY + _Gap1 - _GapFlangeWeld
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _GapBandMin
                        End If
                        ' Only flange 1 exists in this pair, so it alone sets the scale.
                        _SF = DocumentImageSize.Height / _CurrentFlange1.mO * NameProperOriantation
                End Select

                ' * 2nd End Fitting
            Case "WELD40"
                ' Weld first end. Each branch mirrors the flange-first cases with the roles of the
                ' two ends swapped.
                Select Case _Fitting2Type
                    Case "FF150", "FF300", "RF150", "RF300"
                        ' * Import Flange data
                        _CurrentFlange2 = New Part_Flange(_Fitting2Type, _
                                                          _MaterialType, _
                                                          _NominalPipeID, _
                                                          XML_FlangeInfo)

                        ' Missing flange 2 data stops the calculation, as in the flange-first
                        ' case, but this message ends with "|" instead of a line feed.
                        If _CurrentFlange2.mO = 0 Then
                            _mxErrors &= "[New]Flange 2 data for nominal pipe " & _NominalPipeID & " not found.  " & _
                                  "Select <WELD> or <NONE> for end fitting.|"
                            Exit Sub
                        End If
                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + _CurrentFlange2.mY + 2 * _GapPipeMin
                        ' Weld first end, flange second end. The minimum is face + mY2 + 3, e.g.
                        ' 7.5 + 1 + 3 = 11.5.
                        If _ModifyValues = True Then
                            ' * Total Assembly Length
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                ' In the unequal case below, _Gap1 is computed from _Gap2 before
                                ' _Gap2 is assigned. At that point _Gap2 still holds _GapMin from
                                ' the reset at the top, so gap 1 = length − face − mY2 − 0.125,
                                ' and reordering those lines would change the result.
                                If _EqualGaps = True Then

                                    ' * First End Fitting
                                    _Gap1 = (_TotalAssemblyLength - _BFL_Cal - _CurrentFlange2.mY) / 2
                                    ' * 2nd End Fitting
                                    _Gap2 = _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = _Gap1
                                    ' * Gap Pipe2
                                    _GapPipe2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _GapBandMin
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapPipe2

                                    If _Gap1 < _GapPipeMin Then
                                        If _TotalAssemblyLength < (_BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange2.mY + _GapPipeMin) Then
                                            Dim xrr As Single
                                            xrr = _BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange2.mY + _GapPipeMin
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                        Else
                                            ' * Bellow Collar Length1
                                            _BellowCollarLength1 = _GapBandMin
                                        End If
                                    End If

                                Else
                                    ' * Total Assembly Length
                                    _TotalAssemblyLength_Cal = _BFL_Cal + _CurrentFlange2.mY + _GapMin + _GapPipeMin
                                    ' * First End Fitting
                                    _Gap1 = _TotalAssemblyLength - _BFL_Cal - _CurrentFlange2.mY - _Gap2
                                    ' * 2nd End Fitting
                                    _Gap2 = _GapMin
                                    ' * Gap Pipe1
                                    _GapPipe1 = _Gap1
                                    ' * Gap Pipe2
                                    _GapPipe2 = 0

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _GapBandMin
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld
                                    If _Gap1 < _GapPipeMin Then
                                        If _TotalAssemblyLength < (_CurrentFlange2.mY + _GapMin + _BFL_Cal + _GapPipeMin) Then
                                            Dim xrr As Single
                                            xrr = _CurrentFlange2.mY + _GapMin + _BFL_Cal + _GapPipeMin
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                        End If
                                    End If
                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = (_TotalAssemblyLength - _BFL_Cal - _CurrentFlange2.mY) / 2
                            ' * 2nd End Fitting
                            _Gap2 = _Gap1
                            ' * Gap Pipe1
                            _GapPipe2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld
                            ' Not modified: the minimum gives each gap (11.5 − 7.5 − 1) / 2 = 1.5.
                            ' End 1 is all pipe, and pipe 2 is 1 + 1.5 − 0.25 = 2.25.
                            _GapPipe1 = _Gap1

                            ' * Bellow Collar Length1
                            _BellowCollarLength2 = _GapPipe2
                            _BellowCollarLength1 = _GapBandMin
                        End If
                        ' Only flange 2 exists in this pair, so it alone sets the scale.
                        _SF = DocumentImageSize.Height / _CurrentFlange2.mO * NameProperOriantation
                    ' Two weld ends. The minimum is face + 3, both gaps are pipe pieces, and both
                    ' collars are band length; e.g. length 12 with face 7.5 gives 2.25 of pipe at
                    ' each end.
                    Case "WELD40"
                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + (2 * _GapPipeMin)
                        If _ModifyValues = True Then
                            ' * Total Assembly Length
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                If _EqualGaps = True Then

                                    ' * First End Fitting
                                    _Gap1 = (_TotalAssemblyLength - _BFL_Cal) / 2
                                    ' * 2nd End Fitting
                                    _Gap2 = _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = _Gap1
                                    ' * Gap Pipe2
                                    _GapPipe2 = _Gap2

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _GapBandMin
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapBandMin
                                    If _Gap1 < _GapPipeMin Then
                                        If _TotalAssemblyLength < (_BFL_Cal + (2 * _GapPipeMin)) Then
                                            Dim xrr As Single
                                            xrr = _BFL_Cal + (2 * _GapPipeMin)
                                            LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                        End If
                                    End If

                                Else
                                    ' * Total Assembly Length
                                    _TotalAssemblyLength_Cal = _BFL_Cal + (2 * _GapPipeMin)
                                    ' * First End Fitting
                                    _Gap1 = _GapPipeMin
                                    ' * 2nd End Fitting
                                    _Gap2 = _TotalAssemblyLength - _BFL_Cal - _Gap1
                                    ' * Gap Pipe1
                                    _GapPipe1 = _Gap1
                                    ' * Gap Pipe2
                                    _GapPipe2 = _Gap2

                                    ' * Bellow Collar Length1
                                    _BellowCollarLength1 = _GapBandMin
                                    ' * Bellow Collar Length2
                                    _BellowCollarLength2 = _GapBandMin

                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = (_TotalAssemblyLength - _BFL_Cal) / 2
                            ' * 2nd End Fitting
                            _Gap2 = _Gap1
                            ' * Gap Pipe1
                            _GapPipe1 = _Gap1
                            ' * Gap Pipe2
                            _GapPipe2 = _Gap2

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _GapBandMin
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _GapBandMin
                        End If
                        ' With no flange in the pair, the bellow OD sets the scale, e.g. height
                        ' 1000 and OD 5 give 66.
                        _SF = DocumentImageSize.Height / _BellowOD * NameProperOriantation
                    ' Weld first end, no fitting second end. The minimum is face + 1.5 + 0.75; gap
                    ' 2 is fixed at band length and gap 1 takes the rest as pipe.
                    Case "NONE00", "OTHER0"

                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + _GapPipeMin + _GapBandMin
                        If _ModifyValues = True Then
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                ' * First End Fitting
                                _Gap1 = _TotalAssemblyLength - _BFL_Cal - _GapBandMin
                                ' * 2nd End Fitting
                                _Gap2 = _GapBandMin
                                ' * Gap Pipe1
                                _GapPipe1 = _Gap1
                                ' * Gap Pipe2
                                _GapPipe2 = 0

                                ' * Bellow Collar Length1
                                _BellowCollarLength1 = _GapBandMin
                                ' * Bellow Collar Length2
                                _BellowCollarLength2 = _GapBandMin
                                If _Gap1 < _GapPipeMin Then
                                    If _TotalAssemblyLength < (_BFL_Cal + _GapPipeMin + _GapBandMin) Then
                                        Dim xrr As Single
                                        xrr = _BFL_Cal + _GapPipeMin + _GapBandMin
                                        LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                    End If
                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = _GapPipeMin
                            ' * 2nd End Fitting
                            _Gap2 = _GapBandMin
                            ' * Gap Pipe1
                            _GapPipe1 = _Gap1
                            ' * Gap Pipe2
                            _GapPipe2 = 0
                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _GapBandMin
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _GapBandMin
                        End If
                        _SF = DocumentImageSize.Height / _BellowOD * NameProperOriantation
                End Select

                ' * 2nd End Fitting
            Case "NONE00", "OTHER0"
                ' No fitting at end 1, so each case below keeps gap 1 at band length or at a
                ' collar.
                Select Case _Fitting2Type
                    ' No fitting first end, flange second end. The minimum is face + mY2 + 0.125 +
                    ' 0.75, e.g. 9.375; gap 1 stays at band length and gap 2 takes the spare
                    ' length.
                    Case "FF150", "FF300", "RF150", "RF300"
                        ' * Import Flange data
                        _CurrentFlange2 = New Part_Flange(_Fitting2Type, _
                                                          _MaterialType, _
                                                          _NominalPipeID, _
                                                          XML_FlangeInfo)
                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + _CurrentFlange2.mY + _GapMin + _GapBandMin
                        If _ModifyValues = True Then
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                ' * First End Fitting
                                _Gap1 = _GapBandMin
                                ' * 2nd End Fitting
                                _Gap2 = _TotalAssemblyLength - _BFL_Cal - _CurrentFlange2.mY - _GapBandMin
                                ' * Gap Pipe1
                                _GapPipe1 = 0
                                ' * Gap Pipe2
                                _GapPipe2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld

                                ' * Bellow Collar Length1
                                _BellowCollarLength1 = _GapBandMin
                                ' * Bellow Collar Length2
                                _BellowCollarLength2 = _GapPipe2
                                ' A gap 2 above _GapMax needs band room next to flange 2;
                                ' otherwise the pipe length is zeroed and the collar spans the
                                ' gap.
                                If _Gap2 > _GapMax Then
                                    If _TotalAssemblyLength < (_BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange2.mY + _GapBandMin) Then
                                        Dim xrr As Single
                                        Dim xmx As Single
                                        xrr = _BFL_Cal + _GapBandMin + _GapFlangeToBandMin + _CurrentFlange2.mY + _GapBandMin
                                        xmx = _CurrentFlange2.mY + _GapMax + _BFL_Cal + _GapBandMin
                                        LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & _
                                                              """ or less/equal " & xmx & """" & vbLf
                                    End If
                                Else
                                    ' * Gap Pipe2
                                    _GapPipe2 = 0
                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = _GapBandMin
                            ' * 2nd End Fitting
                            _Gap2 = _GapMin
                            ' * Gap Pipe1
                            _GapPipe1 = 0
                            ' * Gap Pipe2
                            _GapPipe2 = 0

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _GapBandMin
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _CurrentFlange2.mY + _Gap2 - _GapFlangeWeld
                        End If
                        ' Only flange 2 exists in this pair, so it alone sets the scale.
                        _SF = DocumentImageSize.Height / _CurrentFlange2.mO * NameProperOriantation

                    ' No fitting first end, weld second end. Gap 1 is the band length and gap 2 is
                    ' pipe of at least 1.5, giving a minimum of face + 2.25.
                    Case "WELD40"
                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + _GapBandMin + _GapPipeMin
                        If _ModifyValues = True Then
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                ' * First End Fitting
                                _Gap1 = _GapBandMin
                                ' * 2nd End Fitting
                                _Gap2 = _TotalAssemblyLength - _BFL_Cal - _Gap1
                                ' * Gap Pipe1
                                _GapPipe1 = 0
                                ' * Gap Pipe2
                                _GapPipe2 = _Gap2

                                ' * Bellow Collar Length1
                                _BellowCollarLength1 = _GapBandMin
                                ' * Bellow Collar Length2
                                _BellowCollarLength2 = _GapBandMin
                                If _Gap2 < _GapPipeMin Then
                                    If _TotalAssemblyLength < (_BFL_Cal + _GapPipeMin + _GapBandMin) Then
                                        Dim xrr As Single
                                        xrr = _BFL_Cal + _GapPipeMin + _GapBandMin
                                        LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                    End If
                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = _GapBandMin
                            ' * 2nd End Fitting
                            _Gap2 = _GapPipeMin
                            ' * Gap Pipe1
                            _GapPipe1 = 0
                            ' * Gap Pipe2
                            _GapPipe2 = _Gap2

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _GapBandMin
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _GapBandMin
                        End If
                        _SF = DocumentImageSize.Height / _BellowOD * NameProperOriantation

                    ' No fitting at either end. The minimum is face + 1.5, and both gaps are plain
                    ' collars; e.g. length 10 with face 7.5 gives collars of 1.25 each.
                    Case "NONE00", "OTHER0"

                        ' * Total Assembly Length
                        _TotalAssemblyLength_Cal = _BFL_Cal + (2 * _GapBandMin)
                        If _ModifyValues = True Then
                            ' * Total Assembly Length
                            If _TotalAssemblyLength >= _TotalAssemblyLength_Cal Then
                                ' * First End Fitting
                                _Gap1 = (_TotalAssemblyLength - _BFL_Cal) / 2
                                ' * 2nd End Fitting
                                _Gap2 = _Gap1
                                ' * Gap Pipe1
                                _GapPipe1 = 0
                                ' * Gap Pipe2
                                _GapPipe2 = 0

                                ' * Bellow Collar Length1
                                _BellowCollarLength1 = _Gap1
                                ' * Bellow Collar Length2
                                _BellowCollarLength2 = _Gap2
                                If _Gap1 < _GapBandMin Then
                                    If _TotalAssemblyLength < (_BFL_Cal + (2 * _GapBandMin)) Then
                                        Dim xrr As Single
                                        xrr = _BFL_Cal + (2 * _GapBandMin)
                                        LastCalculationError &= "Invalid assembly length, must be greater/equal " & xrr & """" & vbLf
                                    End If
                                End If
                            Else
                                LastCalculationError &= "Invalid assembly length, must be greater/equal " & _TotalAssemblyLength_Cal & """" & vbLf
                            End If
                        Else
                            ' * Total Assembly Length
                            _TotalAssemblyLength = _TotalAssemblyLength_Cal
                            ' * First End Fitting
                            _Gap1 = _GapBandMin
                            ' * 2nd End Fitting
                            _Gap2 = _GapBandMin
                            ' * Gap Pipe1
                            _GapPipe1 = 0
                            ' * Gap Pipe2
                            _GapPipe2 = 0

                            ' * Bellow Collar Length1
                            _BellowCollarLength1 = _Gap1
                            ' * Bellow Collar Length2
                            _BellowCollarLength2 = _Gap2
                        End If
                        ' With no flange in the pair, the bellow OD sets the scale.
                        _SF = DocumentImageSize.Height / _BellowOD * NameProperOriantation
                End Select
        End Select

        ' * Bellow Liner Length
        OptionsLinerLength = _BFL_Cal + IIf(_GapPipe1 = 0, _BellowCollarLength1, _GapPipe1) + IIf(_GapPipe2 = 0, _BellowCollarLength2, _GapPipe2) - _AxialCompress_Cal - _AxialExtension

        ' The liner length set just above uses each end's pipe length when one exists, and its
        ' collar length otherwise. For example, face 7.5 with collars 0.875 each, compression 1
        ' and extension 0.5 gives 7.5 + 1.75 − 1.5 = 7.75. The limit check then compares the
        ' calculated count with _Convolutions_Max.
        If _Convolutions_Max < _Convolutions_Cal Then
            LastCalculationError = LastCalculationError & _
                                   "The calculated number of convolutions is greater than allowable (max: " & _Convolutions_Max & _
                                   ", calculated: " & _Convolutions_Cal & ")." & vbLf & _
                                   "Please Consult Factory." & vbLf
        End If

        ' Fonts scale only with ResolutionSF. Pens divide by _SF, so they must be built after the
        ' fitting branch has set it.
        FONTS.SetFonts(ResolutionSF)
        PENS.SetPens(_SF)

        ' The BOM is built last so that it sees the final gaps, collar lengths, pipe lengths and
        ' convolution count.
        GenerateBOM()
    End Sub

    ''' <summary>
    ''' Calculates and returns the nominal working pressure based on the working pressure.
    ''' </summary>
    ''' <param name="mWorkingPressure">The working pressure.</param>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Private Function GetNominalWorkingPressure(ByVal mWorkingPressure As Integer) As Integer
        Dim mNominalPressure As Integer

        ' The first matching case wins, so each boundary value goes to the lower class: 25 gives
        ' 25, 75 gives 75, 76 gives 150, 300 gives 300. Values of 0 or below fall into the first
        ' case. Above 300 a message is added and _WorkingPressure is returned; the argument
        ' constructor has just set it to the same input.
        Select Case mWorkingPressure
            Case Is <= 25
                mNominalPressure = 25
            Case 25 To 75
                mNominalPressure = 75
            Case 75 To 150
                mNominalPressure = 150
            Case 150 To 300
                mNominalPressure = 300
            Case Is > 300
                _mxErrors = _mxErrors & "Working Pressure Exceeds 300 PSI." & vbLf & _
                                        "Please Consult Factory." & vbLf
                mNominalPressure = _WorkingPressure
        End Select

        Return mNominalPressure
    End Function

    ''' <summary>Initializes the end fitting variables and preview image.</summary>
    ''' <remarks>
    ''' Image names must match the following conventions to work properly with the image loading methods.
    ''' <para>'FL' Two Letters With Starting Symbols (for flanges);</para>
    ''' <para>'RF' = Raised Face, 'FF' = Flat Face;</para>
    ''' <para>'150' = 150 PSI rating, '300' = 300 PSI rating;</para>
    ''' <para>Use convention "XXXXXXX":</para>
    ''' <para>Position 1: "F" - Flange (for future purposes)</para>
    ''' <para>Position 2: "L" - Lug or blank</para>
    ''' <para>Positions 3 and 4: "15" - 2 digits (if 150 psi fitting) OR "30" - 2 digits (if 300 psi fitting)</para>
    ''' <para>Positions 5 and 6: "FF" - 2 Letters in all languages ("RF","FF",...)</para>
    ''' <para>Positions 7: "_" - You must use "_" also for positions 8+ because it is understood as line break when svg converts to png</para>
    ''' </remarks>
    Private Function GetFittingDescription()
        ' Sets each end's description and item-number fragment, then builds PreviewImageName from
        ' the end-1 code, a "-"-prefixed end-2 code and the "_LUG", "_SHR" and "_LIN" suffixes.
        ' For example, RF150 and WELD40 with tie rods give PREV_FIT_FL15RF-WELD_LUG. With the
        ' floating flange option, only FF150 at end 1 gets its own code and the other listed end-1
        ' types get "ERROR". An unlisted type leaves its code Nothing, which & joins as empty.
        Dim mEndFitting1Code As String
        Dim mEndFitting2Code As String

        ' * Switch one of the possible end fitting types
        Select Case _Fitting1Type
            Case "RF150"
                _Fitting1Description = "150#RF"
                _Fitting1TypeEx = "150RF"
                mEndFitting1Code = "FL15RF"
                If OptionsFlotFlange = True Then
                    mEndFitting1Code = "ERROR"
                End If
            Case "RF300"
                _Fitting1Description = "300#RF"
                _Fitting1TypeEx = "300RF"
                mEndFitting1Code = "FL30RF"
                If OptionsFlotFlange = True Then
                    mEndFitting1Code = "ERROR"
                End If
            Case "FF300"
                _Fitting1Description = "300#FF"
                _Fitting1TypeEx = "300FF"
                mEndFitting1Code = "FL30FF"
                If OptionsFlotFlange = True Then
                    mEndFitting1Code = "ERROR"
                End If
            Case "FF150"
                _Fitting1Description = "150#FF"
                _Fitting1TypeEx = "150FF"
                If OptionsFlotFlange = True Then
                    mEndFitting1Code = "FF15FF"
                Else
                    mEndFitting1Code = "FL15FF"
                End If
            Case "WELD40"
                _Fitting1Description = "WELD"
                _Fitting1TypeEx = ""
                mEndFitting1Code = "WELD"
                If OptionsFlotFlange = True Then
                    mEndFitting1Code = "ERROR"
                End If
            Case "NONE00", "OTHER0"
                _Fitting1Description = ""
                _Fitting1TypeEx = ""
                mEndFitting1Code = "NONE"
                If OptionsFlotFlange = True Then
                    mEndFitting1Code = "ERROR"
                End If
        End Select

        Select Case _Fitting2Type
            Case "RF150"
                _Fitting2Description = "150#RF"
                _Fitting2TypeEx = "150RF"
                mEndFitting2Code = "-FL15RF"

            Case "RF300"
                _Fitting2Description = "300#RF"
                _Fitting2TypeEx = "300RF"
                mEndFitting2Code = "-FL30RF"
            Case "FF300"
                _Fitting2Description = "300#FF"
                _Fitting2TypeEx = "300FF"
                mEndFitting2Code = "-FL30FF"
            Case "FF150"
                _Fitting2Description = "150#FF"
                _Fitting2TypeEx = "150FF"
                mEndFitting2Code = "-FL15FF"
            Case "WELD40"
                _Fitting2Description = "WELD"
                _Fitting2TypeEx = ""
                mEndFitting2Code = "-WELD"
            Case "NONE00", "OTHER0"
                _Fitting2Description = ""
                _Fitting2TypeEx = ""
                mEndFitting2Code = "-NONE"
        End Select

        PreviewImageName = "PREV_FIT_" & mEndFitting1Code & mEndFitting2Code & _
                           IIf(OptionsTieRods Or OptionsLimitRods, "_LUG", "") & IIf(OptionsShroud, "_SHR", "") & IIf(OptionsLiner, "_LIN", "")
    End Function

    ''' <summary>Returns the outside pipe nominal diameter based on the nominal pipe ID.</summary>
    ''' <param name="mNominalPipeID">The pipe ID.</param>
    ''' <returns>The nominal pipe OD.</returns>
    ''' <remarks></remarks>
    Public Function GetNominalPipeOD(ByVal mNominalPipeID As Single) As Single
        Dim mPipeOD As Single

        ' Matches exact sizes only, and the Single argument converts the size text first. Sizes 14
        ' and up return the nominal value itself; an unlisted size such as 7 returns 0.
        Select Case mNominalPipeID
            Case 1.5 : mPipeOD = 1.9
            Case 2 : mPipeOD = 2.375
            Case 2.5 : mPipeOD = 2.875
            Case 3 : mPipeOD = 3.5
            Case 3.5 : mPipeOD = 3.875
            Case 4 : mPipeOD = 4.5
            Case 5 : mPipeOD = 5.563
            Case 6 : mPipeOD = 6.625
            Case 8 : mPipeOD = 8.625
            Case 10 : mPipeOD = 10.75
            Case 12 : mPipeOD = 12.75
            Case 14 : mPipeOD = 14
            Case 16 : mPipeOD = 16
            Case 18 : mPipeOD = 18
            Case 20 : mPipeOD = 20
            Case 24 : mPipeOD = 24
            Case 26 : mPipeOD = 26
            Case 30 : mPipeOD = 30
            Case 36 : mPipeOD = 36
            Case 42 : mPipeOD = 42
            Case 48 : mPipeOD = 48
        End Select

        Return mPipeOD
    End Function

    ''' <summary>
    ''' Rebuilds the stored collection with every key the Properties constructor reads, plus
    ''' "Product". It saves the base convolution count and the requested compression.
    ''' TotalAssemblyLength is saved as it currently stands, which after an unmodified calculation
    ''' is the computed minimum. The collection is then wrapped in a new Properties instance that
    ''' replaces _ProductProperties.
    ''' </summary>
    Public Sub UpdateProperties()
        Dim xProp As New Properties
        ' * add valaues that might be changed in Form.vb
        xProp.Add("Product", "Bellow")
        xProp.Add("PipeSize", _NominalPipeID)
        xProp.Add("NominalWorkingPressure", _NominalWorkingPressure)
        xProp.Add("WorkingPressure", _WorkingPressure)
        xProp.Add("AxialCompression", _AxialCompress_Cal)
        xProp.Add("AxialExtension", _AxialExtension)

        xProp.Add("Fitting1Type", _Fitting1Type)
        xProp.Add("Fitting2Type", _Fitting2Type)
        xProp.Add("MaterialType", _MaterialType)
        xProp.Add("MaterialTypeDesc", _MaterialTypeDesc)
        xProp.Add("MaterialThickness", _MaterialThickness)
        xProp.Add("BellowMaterial", _BellowMaterial)
        xProp.Add("BellowMaterialDesc", _BellowMaterialDesc)

        xProp.Add("BellowID", _BellowID)
        xProp.Add("BellowOD", _BellowOD)

        xProp.Add("Temperature", _Temperature)
        xProp.Add("Lateral", _Lateral)
        xProp.Add("Angular", _Angular)
        xProp.Add("Media", _Media)
        xProp.Add("ModifyValues", _ModifyValues)
        xProp.Add("EqualGaps", _EqualGaps)
        xProp.Add("TotalAssemblyLength", _TotalAssemblyLength)
        ' Saves the base count. Reloading puts it into both count fields, and InitializeBellow
        ' scales it again.
        xProp.Add("Convolutions", _Convolutions)
        xProp.Add("ConvolutionPitch", _ConvolutionPitch)
        xProp.Add("CollarThickness", _CollarThickness)
        xProp.Add("CollarLength", _CollarLength)
        xProp.Add("Plies", _Plies)
        xProp.Add("CustomNotes", _CustomNotes)

        xProp.Add("OptionsTieRods", OptionsTieRods)
        xProp.Add("OptionsLimitRods", OptionsLimitRods)
        xProp.Add("OptionsShroud", OptionsShroud)
        xProp.Add("OptionsLiner", OptionsLiner)
        xProp.Add("OptionsFlotFlange", OptionsFlotFlange)

        'pipe growth
        xProp.Add("Thermo_PipeRun", Thermo_PipeRun)
        xProp.Add("Thermo_PipeMat", Thermo_PipeMat)
        xProp.Add("Thermo_MinTemp", Thermo_MinTemp)
        xProp.Add("Thermo_MaxTemp", Thermo_MaxTemp)
        xProp.Add("Thermo_MinTempID", Thermo_MinTempID)
        xProp.Add("Thermo_MaxTempID", Thermo_MaxTempID)
        xProp.Add("Thermo_Expansion", Thermo_Expansion)


        ' * store object instance
        _ProductProperties = New Properties(xProp.PropertyCollection)
    End Sub

    ''' <summary>Fills the graphics object with the shop order layout with a bellow drawn at the start point.</summary>
    ''' <param name="GR">The graphics object to draw on.</param>
    ''' <remarks>
    ''' The supplied graphics object becomes the destination for the shop order output.
    ''' </remarks>
    Public Sub GenerateShopOrder(ByRef GR As Graphics)
        ' * Initialize graphics
        InitializeGraphics(GR)

        ' * Title block
        DrawShopTitleBlock(GR, ResolutionSF)

        ' * Draw bellow
        DrawBellow(GR, 0, 0)

    End Sub

    ''' <summary>Fills the graphics object with the submittal layout with a bellow drawn at the start point.</summary>
    ''' <param name="GR">The graphics object to draw on.</param>
    ''' <remarks>
    ''' The supplied graphics object becomes the destination for the shop order output.
    ''' </remarks>
    Public Sub GenerateSubmittal(ByRef GR As Graphics)
        ' * Initialize gr
        InitializeGraphics(GR)

        ' * Title block
        DrawSubmittalTitleBlock(GR, ResolutionSF)

        ' * Draw bellow
        DrawBellow(GR, 0, 0)
    End Sub

    ''' <summary>
    ''' Runs the same drawing as the other layouts between DXFBegin and DXFEnd on a new writer held
    ''' in the shared MXDXF. It then saves to mDXFfile and sets MXDXF to Nothing.
    ''' </summary>
    Public Sub GenerateCAD(ByRef GR As Graphics, ByVal mDXFfile As String)
        ' * Initialize gr
        InitializeGraphics(GR)
        MXDXF = New MAXsubmittal.MAXDXF
        MXDXF.DXFBegin()

        ' * Draw bellow
        DrawBellow(GR, 0, 0)
        MXDXF.DXFEnd()
        MXDXF.SaveDXF(mDXFfile)
        MXDXF = Nothing
    End Sub

    ''' <summary>
    ''' Only clears the surface and sets its rendering modes; no title block or bellow is drawn.
    ''' </summary>
    Public Sub GenerateCustomerOrder(ByRef GR As Graphics)
        ' * Initialize gr
        InitializeGraphics(GR)

    End Sub

    ''' <summary>Initializes the supplied graphics object.</summary>
    ''' <param name="GR">The graphics object.</param>
    ''' <remarks></remarks>
    Private Sub InitializeGraphics(ByRef GR As Graphics)
        ' Clearing to white erases anything already on the surface; the three settings apply to
        ' everything drawn afterwards.
        GR.Clear(Color.White)
        GR.CompositingQuality = Drawing2D.CompositingQuality.GammaCorrected
        GR.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        GR.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
    End Sub

    ''' <summary>Calls the sub that draws the submittal title block on the drawing surface.</summary>
    ''' <param name="gr">The graphics object.</param>
    ''' <param name="mResSF">Pixel resolution adjustment</param>
    ''' <remarks></remarks>
    Public Sub DrawSubmittalTitleBlock(ByRef GR As Graphics, ByVal mResSF As Single)
        ' The submittal layout receives this object, so it reads the bellow's current calculated
        ' state.
        Dim mSubmittal As New Submittal

        ' * Pass bellow object to manager class 
        mSubmittal.CurrentBellow = Me

        mSubmittal.DrawSubmittalTitleBlock(GR, mResSF)
    End Sub

    ''' <summary>Calls the sub that draws the shop order title block on the drawing surface.</summary>
    ''' <param name="gr">The graphics object.</param>
    ''' <param name="mResSF">Pixel resolution adjustment</param>
    ''' <remarks></remarks>
    Public Sub DrawShopTitleBlock(ByRef GR As Graphics, ByVal mResSF As Single)
        ' The shop order layout receives this object, so it reads the bellow's current calculated
        ' state.
        Dim mShopOrd As New ShopOrder

        ' * Pass order object to manager class 
        mShopOrd.CurrentBellow = Me

        ' * Draw title block
        mShopOrd.DrawShopTitleBlock(GR, mResSF)
    End Sub

    ''' <summary>
    ''' Draws the bellow corugations.
    ''' </summary>
    ''' <param name="GR"> </param>
    ''' <param name="mPen"> </param>
    ''' <param name="mInsertionPoint"></param>
    ''' <remarks></remarks>
    Private Sub DrawCorugations(ByRef GR As Graphics, _
                                ByVal mPen As Pen, _
                                ByVal mInsertionPoint As PointF)
        Dim i As Integer
        Dim util As New DrawingUtilities
        ' Radius is pitch / 4, so each convolution spans four radii: a crest arc and a root arc,
        ' each 2R wide. With pitch 0.5, R is 0.125 and crests sit at 0.25, 0.75 and so on from the
        ' start point. This radius ignores material thickness, unlike _ConvolutionRadius.
        Dim Radius As Single = _ConvolutionPitch / 4
        Dim cpRise As Single = 3 / _SF
        Dim bPt As PointF
        Dim tmpPt1, tmpPt2 As PointF
        Dim tmpX, tmpY As Single


        ' * Starting points
        tmpX = mInsertionPoint.X
        tmpY = mInsertionPoint.Y
        bPt.X = mInsertionPoint.X
        bPt.Y = mInsertionPoint.Y + Radius
        'Arc(center,Radius,Start,Sweep,Pen)
        util.DrawArc(GR, mPen, bPt, Radius, 270, 90)
        ' After the opening quarter arc, the first crest centre is 2R along.
        tmpX = tmpX + (Radius * 2)

        Dim convRadOffset, tmpAngle As Single
        ' Each pass draws a crest semicircle at depth − R, two straight flanks at crest centre ± R
        ' joining it to the base, and, except after the last crest, a root semicircle centred 2R
        ' further on.
        For i = 1 To _Convolutions_Cal
            bPt.X = tmpX
            bPt.Y = mInsertionPoint.Y + _Convolutions_Depth - Radius
            util.DrawArc(GR, mPen, bPt, Radius, 0, 180)
            tmpPt1.X = (tmpX) - Radius
            tmpPt1.Y = mInsertionPoint.Y + Radius
            tmpPt2.X = (tmpX) - Radius
            tmpPt2.Y = mInsertionPoint.Y + _Convolutions_Depth - Radius
            util.DrawLine(GR, mPen, tmpPt1, tmpPt2)
            tmpPt1.X = (tmpX) + Radius
            tmpPt1.Y = mInsertionPoint.Y + Radius
            tmpPt2.X = (tmpX) + Radius
            tmpPt2.Y = mInsertionPoint.Y + _Convolutions_Depth - Radius
            util.DrawLine(GR, mPen, tmpPt1, tmpPt2)
            If Not i = _Convolutions_Cal Then
                bPt.X = (tmpX) + (Radius * 2)
                bPt.Y = mInsertionPoint.Y + Radius
                util.DrawArc(GR, mPen, bPt, Radius, 180, 180)
            End If
            ' Advancing by pitch (4R) lands the next crest exactly where the root arc ends.
            tmpX = tmpX + _ConvolutionPitch
            tmpAngle = tmpAngle + tmpAngle
        Next
        ' After n passes, X is start + 2R + 4Rn; stepping back 2R puts the closing quarter arc at
        ' start + n × pitch, which equals _BFL_Cal, so the profile ends at BFLTopEnd2.
        tmpX = tmpX - (Radius * 2)
        bPt.X = tmpX
        bPt.Y = mInsertionPoint.Y + Radius
        util.DrawArc(GR, mPen, bPt, Radius, 180, 90)
    End Sub

    ''' <summary>
    ''' Draws the dimensions on the bellow, gaps lengths and notes.
    ''' </summary>
    ''' <remarks>
    ''' 1. Assembly length dimension.
    ''' 2. Gap1 and gap2 dimension/leader comment.
    ''' 3. Total gasket contact flange area dimension.
    ''' 4. Flange 1 data dimensions/leader comment.
    ''' 5. Flange 2 data dimensions/leader comment.
    ''' </remarks>
    Private Sub DrawDimensions(ByRef mGR As Graphics)
        ' Needs DIMS from DrawBellow and DrawEndFittings, and runs inside DrawBellow's transform.
        ' Offsets such as 38 / _SF × ResolutionSF turn a fixed page distance into drawing units,
        ' e.g. _SF 40 with ResolutionSF 1 gives 0.95. A pen width of 0 draws one device pixel at
        ' any scale.
        Dim DU As New DrawingUtilities
        Dim DimPenWidth As Single = 0
        Dim DimPen As New Pen(Color.Black, DimPenWidth)
        Dim DpTextPT, DimStartPT, DimEndPT, LdrEndPoint As PointF
        DpTextPT.X = DIMS.BFLTopEnd1.X
        DpTextPT.Y = DIMS.BFLTopEnd1.Y - (38 / _SF * ResolutionSF)
        ' Face-length dimension between the two top face points, with its text 38 page units off
        ' in Y.
        DU.DrawDimH(mGR, DimPen, DIMS.BFLTopEnd1, DIMS.BFLTopEnd2, DpTextPT, _SF, DrawingUtilities.UnitType.Decimals, 3)
        '-- Gap1
        DpTextPT.X = DIMS.BFLTopEnd1.X - _Gap1
        ' The gap 1 dimension spans from the fitting side of gap 1 to the bellow face, with its
        ' leader end 80 page units away in Y.
        DpTextPT.Y = DIMS.BFLTopEnd1.Y
        DimEndPT = DIMS.BFLTopEnd1
        LdrEndPoint.X = DIMS.BFLTopEnd1.X
        LdrEndPoint.Y = DIMS.BFLTopEnd1.Y + (80 / _SF * ResolutionSF)
        DU.DrawDimH(mGR, DimPen, DpTextPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)		'offset 0.75"
        '-- Gap2
        If _EqualGaps = False Then
            ' Drawn only for unequal gaps; with equal gaps the gap 1 dimension stands for both.
            DimStartPT = DIMS.BFLTopEnd2
            DimEndPT.X = DIMS.BFLTopEnd2.X + _Gap2
            DimEndPT.Y = DimStartPT.Y
            LdrEndPoint.X = DimStartPT.X
            LdrEndPoint.Y = DimStartPT.Y + (80 / _SF * ResolutionSF)
            DU.DrawDimH(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)		'offset 0.75"
        End If

        ' * Draw end fitting1 dimensions
        Select Case _Fitting1Type
            Case "FF150", "FF300", "RF150", "RF300"             ' * flanges
                DimStartPT.X = DIMS.Flange1FaceTopEnd.X
                ' A face point whose Y is still 0 gets BellowID / 2 instead, so the dimension
                ' starts at the bellow wall.
                DimStartPT.Y = DIMS.Flange1FaceTopEnd.Y + IIf(DIMS.Flange1FaceTopEnd.Y = 0, _BellowID / 2, 0)
                DimEndPT.X = DIMS.Flange2FaceTopEnd.X
                DimEndPT.Y = DIMS.Flange2FaceTopEnd.Y + IIf(DIMS.Flange2FaceTopEnd.Y = 0, _BellowID / 2, 0)
                LdrEndPoint.X = DIMS.Flange1FaceTopEnd.X
                LdrEndPoint.Y = DIMS.Flange1FaceFlangeTopEnd.Y + (50 / _SF * ResolutionSF)
                DU.DrawDimH(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)       'offset 1.25"
                ' The _GapFlangeWeld dimension is skipped for a floating flange.
                If OptionsFlotFlange = False Then
                    DimStartPT.X = DIMS.Flange1FaceTopEnd.X
                    DimStartPT.Y = DIMS.Fitting1CenterPoint.Y
                    DimEndPT.X = DimStartPT.X + _GapFlangeWeld
                    DimEndPT.Y = DimStartPT.Y
                    LdrEndPoint.X = DimEndPT.X
                    LdrEndPoint.Y = DimEndPT.Y + (12 / _SF * ResolutionSF)
                    DU.DrawDimH(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)
                End If

                ' * Gap1 - dim - leader "n" paragraph
                DimStartPT.X = DIMS.Flange1FaceTopEnd.X
                ' The gap 1 dimension next to flange 1 runs from the flange face to the gap 1
                ' point by the bellow face.
                DimStartPT.Y = DIMS.Flange1FaceTopEnd.Y + IIf(DIMS.Flange1FaceTopEnd.Y = 0, _BellowID / 2, 0)
                DimEndPT.X = DIMS.BFLTopEnd1.X - _Gap1
                DimEndPT.Y = DIMS.BFLTopEnd1.Y
                LdrEndPoint.X = DIMS.BFLTopEnd1.X
                LdrEndPoint.Y = DIMS.Flange1FaceFlangeTopEnd.Y + (38 / _SF * ResolutionSF)
                DU.DrawDimH(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)       'offset 1"

                ' * Flange 1 outside diameter dimension
                DimStartPT = DIMS.Flange1FaceFlangeTopEnd
                DimEndPT = DIMS.Flange1FaceFlangeBottomEnd
                LdrEndPoint.X = DIMS.Flange1FaceFlangeTopEnd.X - (25 / _SF * ResolutionSF)
                LdrEndPoint.Y = DimStartPT.Y
                ' Vertical dimension across the flange outside edges, with its text 25 page units
                ' outboard in X.
                DU.DrawDimV(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)
                ' * Draw leaders with text using start point and end point
                ' * End Fitting1 may represent two texts forming a paragraph that are next to the end fitting
                DimStartPT.X = DIMS.Flange1FaceFlangeBottomEnd.X
                DimStartPT.Y = DIMS.Flange1FaceFlangeBottomEnd.Y + (25 / _SF * ResolutionSF)
                DimEndPT.X = DimStartPT.X - (35 / _SF * ResolutionSF)
                DimEndPT.Y = DimStartPT.Y - (40 / _SF * ResolutionSF)
                Dim LeaderTEXT As String
                ' The leader text joins size and rating with the material text, using "|", e.g.
                ' size 4 and RF150 give 4" 150#RF| followed by the material description and "
                ' Flanges".
                LeaderTEXT = _NominalPipeID & """ " & _Fitting1Description & "|" & _MaterialTypeDesc & " Flanges"

                ' * Call Draw Leader
                DU.DrawLeader(mGR, DimPen, DimStartPT, DimEndPT, _SF, LeaderTEXT, 0)
            ' For a weld end, DrawEndFittings sets Flange1FaceFlangeTopEnd at the pipe end and OD
            ' / 2, so this dimension spans the two fitting end points.
            Case "WELD40"
                ' * Overall dimension between end fitting faces
                DpTextPT.X = DIMS.Flange1FaceFlangeTopEnd.X
                DpTextPT.Y = DIMS.Flange1FaceFlangeTopEnd.Y + (75 / _SF * ResolutionSF)
                DU.DrawDimH(mGR, DimPen, DIMS.Flange1FaceFlangeTopEnd, DIMS.Flange2FaceFlangeTopEnd, DpTextPT, _SF, DrawingUtilities.UnitType.Decimals, 3)

            ' For a no-fitting end, the same overall dimension uses the collar end points set by
            ' DrawEndFittings.
            Case "NONE00", "OTHER0"
                ' * Overall dimension between end fitting faces
                DpTextPT.X = DIMS.Flange1FaceFlangeTopEnd.X
                DpTextPT.Y = DIMS.Flange1FaceFlangeTopEnd.Y + (75 / _SF * ResolutionSF)
                DU.DrawDimH(mGR, DimPen, DIMS.Flange1FaceFlangeTopEnd, DIMS.Flange2FaceFlangeTopEnd, DpTextPT, _SF, DrawingUtilities.UnitType.Decimals, 3)

        End Select

        '---------------------------------------------------------------------------------------------------------------------------
        ' * Draw end fitting2 dimensions
        Select Case _Fitting2Type
            ' Flange 2 mirrors flange 1: its leader runs toward +X and its weld gap dimension is
            ' measured back toward the bellow.
            Case "FF150", "FF300", "RF150", "RF300"             ' * flanges
                ' * Draw leaders with text using start point and end point
                ' * End Fitting2 may represent two texts forming a paragraph that are next to the end fitting
                DimStartPT.X = DIMS.Flange2FaceFlangeBottomEnd.X
                DimStartPT.Y = DIMS.Flange2FaceFlangeBottomEnd.Y + (25 / _SF * ResolutionSF)
                DimEndPT.X = DimStartPT.X + (35 / _SF * ResolutionSF)
                DimEndPT.Y = DimStartPT.Y - (40 / _SF * ResolutionSF)
                Dim LeaderTEXT As String
                LeaderTEXT = _NominalPipeID & """ " & _Fitting2Description & "|" & _MaterialTypeDesc & " Flanges"

                ' * Call Draw Leader
                DU.DrawLeader(mGR, DimPen, DimStartPT, DimEndPT, _SF, LeaderTEXT, 0)


                ' * Flange 2 weld gap dimension
                DimStartPT.X = DIMS.Flange2FaceTopEnd.X
                DimStartPT.Y = DIMS.Fitting2CenterPoint.Y
                DimEndPT.X = DimStartPT.X - _GapFlangeWeld
                DimEndPT.Y = DimStartPT.Y
                LdrEndPoint.X = DimEndPT.X
                LdrEndPoint.Y = DimEndPT.Y + (12 / _SF * ResolutionSF)
                DU.DrawDimH(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)

                'dim
                DimStartPT = DIMS.Flange2FaceFlangeTopEnd
                DimEndPT = DIMS.Flange2FaceFlangeBottomEnd
                LdrEndPoint.X = DIMS.Flange2FaceFlangeTopEnd.X + (25 / _SF * ResolutionSF)
                LdrEndPoint.Y = DimStartPT.Y
                DU.DrawDimV(mGR, DimPen, DimStartPT, DimEndPT, LdrEndPoint, _SF, DrawingUtilities.UnitType.Decimals, 3)

        End Select
    End Sub

    ''' <summary>
    ''' Draws the bellow on the graphics object using the supplied insertion point.
    ''' </summary>
    ''' <param name="GR">The graphics object.</param>
    ''' <param name="insPT_X">The x insertion point.</param>
    ''' <param name="insPT_Y">The Y insertion point.</param>
    ''' <remarks></remarks>
    Private Sub DrawBellow(ByRef GR As Graphics, ByVal insPT_X As Integer, ByVal insPT_Y As Integer)
        ' Draws the bellow, end fittings, optional liner, tie rods, centre line and dimensions, in
        ' that order, inside one saved graphics state that is restored at the end. DIMS is filled
        ' along the way for the later steps.
        Dim GState, GState1 As GraphicsState
        Dim DU As New DrawingUtilities     ' local drawing utility object
        GState = GR.Save()
        Dim Radius As Single = _ConvolutionPitch / 4
        Dim cpRise As Single = 10 / _SF
        Dim bPt, DaPoint1, DaPoint2, DimStartPT As PointF
        Dim CB_PEN1, CB_PEN2 As Pen

        CB_PEN1 = PENS.Bpen0
        CB_PEN1.DashStyle = DashStyle.Dash
        CB_PEN2 = PENS.Bpen0
        CB_PEN2.DashStyle = DashStyle.DashDot

        ' Moves to the page point ResolutionSF × (560, 780), then scales by 0.9 × _SF with Y
        ' negated so positive Y points up. A copy of that transform is kept in the shared
        ' ORGMATRIX.
        GR.TranslateTransform(ResolutionSF * 560, ResolutionSF * 780)
        GR.ScaleTransform(_SF * 0.9, _SF * -0.9)
        ORGMATRIX = New Matrix(GR.Transform.Elements(0), GR.Transform.Elements(1), _
                               GR.Transform.Elements(2), GR.Transform.Elements(3), _
                               GR.Transform.Elements(4), GR.Transform.Elements(5))

        Dim UpRadPt As PointF

        Dim SpringLine1, SpringLine2 As PointF

        Dim AdjHT As Single = _Convolutions_Depth - (Radius * 2)

        ' * Calculate return point
        GR.TranslateTransform(-_BFL_Cal / 2, 0)

        ' * Calculate return point
        DIMS.BellowCenterStart.X = 0
        ' With the −BFL / 2 shift applied just above, the bellow start sits at the origin and its
        ' middle at the page point.
        DIMS.BellowCenterStart.Y = 0
        DIMS.BellowCenterEnd.X = DIMS.BellowCenterStart.X + _BFL_Cal
        DIMS.BellowCenterEnd.Y = DIMS.BellowCenterStart.Y

        'Draw Corugations
        Dim bfl_TopEnd1 As PointF
        bfl_TopEnd1.X = DIMS.BellowCenterStart.X
        ' The top face point lies on the bellow wall, ID / 2 + thickness, e.g. 2 + 0.01 = 2.01.
        bfl_TopEnd1.Y = DIMS.BellowCenterStart.Y + _BellowID / 2 + _MaterialThickness * 1

        ' * These are endpoints for flange side views, including flange drawing and little offset because endpoint
        ' * end fitting dimension is +/- 1/32"
        DIMS.BFLTopEnd1 = bfl_TopEnd1
        DIMS.BFLTopEnd2.X = bfl_TopEnd1.X + _BFL_Cal
        DIMS.BFLTopEnd2.Y = DIMS.BFLTopEnd1.Y

        ' Draws the upper profile.
        DrawCorugations(GR, PENS.Bpen4, bfl_TopEnd1)

        DaPoint1.X = DIMS.BellowCenterEnd.X
        DaPoint1.Y = DIMS.BellowCenterStart.Y + _BellowID / 2 + _MaterialThickness * 1
        ' Flipping Y lets the same routine, with the same positive offsets, draw the mirrored
        ' lower profile; the state restore undoes the flip.
        GState1 = GR.Save()

        ' * Draw BFL data flipped
        GR.ScaleTransform(1, -1)
        Dim bfl_BottomEnd1 As PointF
        bfl_BottomEnd1.X = DIMS.BellowCenterStart.X
        bfl_BottomEnd1.Y = DIMS.BellowCenterStart.Y + _BellowID / 2 + _MaterialThickness * 1

        'corugations drawn flipped
        DrawCorugations(GR, PENS.Bpen4, bfl_BottomEnd1)
        GR.Restore(GState1)

        ' End fittings are drawn before the liner, tie rods and dimensions because those read the
        ' DIMS flange points set there.
        DrawEndFittings(GR)

        Dim FlowLinerPT As PointF
        ' The liner starts at end 2, past the face by its pipe or collar length, and is drawn with
        ' dirEAST so it runs back toward end 1 for OptionsLinerLength.
        FlowLinerPT.X = DIMS.BellowCenterEnd.X + IIf(_GapPipe2 = 0, _BellowCollarLength2, _GapPipe2)
        FlowLinerPT.Y = 0
        If OptionsLiner = True Then AddFlowLiner(GR, PENS.Bpen5, OptionsLinerLength, FlowLinerPT, Globals.Direction.dirEAST)

        'TieRods only
        If OptionsTieRods = True Or OptionsLimitRods = True Then
            ' * Tie rods/Limit rods

            If _Fitting1Type.Equals(_Fitting2Type) = True Then

                ' One flange object serves both ends because the types are equal. The lug is
                ' looked up from its mO, the size and the working pressure, and the nut from the
                ' lug's rod diameter.
                Dim CurrentFlange As New Part_Flange(_Fitting1Type, _MaterialType, _NominalPipeID, XML_FlangeInfo)
                Dim CurrentLug As New Part_Lug(CurrentFlange.mO, _NominalPipeID, _WorkingPressure, XML_LugInfo)
                Dim CurrentNut As New Part_Nut(CurrentLug.LUG_ROD_DIA_FRA)

                DaPoint1.X = DIMS.BellowFrontCenter.X
                DaPoint1.Y = DIMS.BellowFrontCenter.Y
                ' Three lugs are drawn at 30°, 150° and 270°, four at 90° steps around the front
                ' view centre; any other count draws no front-view lugs.
                Select Case CurrentLug.LUG_QTY
                    Case 3
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 30, Globals.DrawingView.viewFront)
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 150, Globals.DrawingView.viewFront)
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 270, Globals.DrawingView.viewFront)
                    Case 4
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 0, Globals.DrawingView.viewFront)
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 90, Globals.DrawingView.viewFront)
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 180, Globals.DrawingView.viewFront)
                        CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 270, Globals.DrawingView.viewFront)
                End Select

                ' * Insertion point
                DaPoint1.X = DIMS.Flange1FaceFlangeBottomEnd.X + CurrentLug.LUG_TH / 2
                ' Side-view lug and nut at each flange. The nuts are set back half the axial
                ' extension outward from each flange.
                DaPoint1.Y = DIMS.Flange1FaceFlangeBottomEnd.Y
                CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 180, Globals.DrawingView.viewRight)
                ' * Insertion point
                DaPoint1.X = DIMS.Flange1FaceFlangeBottomEnd.X - (_AxialExtension / 2)
                DaPoint1.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + CurrentLug.LUG_HOLE_DIS
                CurrentNut.DrawNut(GR, PENS.Bpen4, DaPoint1, 180, Globals.DrawingView.viewRight)

                ' * Insertion point
                DaPoint1.X = DIMS.Flange2FaceFlangeBottomEnd.X - (CurrentLug.LUG_TH / 2)
                DaPoint1.Y = DIMS.Flange2FaceFlangeBottomEnd.Y
                CurrentLug.Parts_DrawLug(GR, PENS.Bpen4, DaPoint1, 180, Globals.DrawingView.viewRight)
                ' * Insertion point
                DaPoint1.X = DIMS.Flange2FaceFlangeBottomEnd.X + (_AxialExtension / 2)
                DaPoint1.Y = (DIMS.Flange2FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + CurrentLug.LUG_HOLE_DIS
                CurrentNut.DrawNut(GR, PENS.Bpen4, DaPoint1, 0, Globals.DrawingView.viewRight)

                ' * Tie rod
                DaPoint1.X = DIMS.Flange1FaceFlangeBottomEnd.X - (_AxialExtension / 2) - (CurrentNut.NUT_H * 2)
                ' Rod outlines are lines at the lug hole height ± half the rod diameter, starting
                ' two nut heights beyond the end-1 nut and running to the same point beyond the
                ' end-2 nut.
                DaPoint1.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) - (CurrentLug.LUG_ROD_DIA / 2)

                DaPoint2.X = DIMS.Flange1FaceFlangeBottomEnd.X - (_AxialExtension / 2) - (CurrentNut.NUT_H * 2)
                DaPoint2.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) + (CurrentLug.LUG_ROD_DIA / 2)
                DU.DrawLine(GR, PENS.Bpen4, DaPoint1, DaPoint2)


                ' * Tie rod
                DaPoint1.X = DIMS.Flange1FaceFlangeBottomEnd.X - (_AxialExtension / 2) - (CurrentNut.NUT_H * 2)
                DaPoint1.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) + (CurrentLug.LUG_ROD_DIA / 2)

                DaPoint2.X = DIMS.Flange2FaceFlangeBottomEnd.X + (_AxialExtension / 2) + (CurrentNut.NUT_H * 2)
                DaPoint2.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) + (CurrentLug.LUG_ROD_DIA / 2)
                DU.DrawLine(GR, PENS.Bpen4, DaPoint1, DaPoint2)

                ' * Tie rod
                DaPoint1.X = DIMS.Flange1FaceFlangeBottomEnd.X - (_AxialExtension / 2) - (CurrentNut.NUT_H * 2)
                DaPoint1.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + CurrentLug.LUG_HOLE_DIS - (CurrentLug.LUG_ROD_DIA / 2)
                DaPoint2.X = DIMS.Flange2FaceFlangeBottomEnd.X + (_AxialExtension / 2) + (CurrentNut.NUT_H * 2)
                DaPoint2.Y = (DIMS.Flange1FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) - (CurrentLug.LUG_ROD_DIA / 2)
                DU.DrawLine(GR, PENS.Bpen4, DaPoint1, DaPoint2)

                ' * Tie rod
                DaPoint1.X = DIMS.Flange2FaceFlangeBottomEnd.X + (_AxialExtension / 2) + (CurrentNut.NUT_H * 2)
                DaPoint1.Y = (DIMS.Flange2FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) + (CurrentLug.LUG_ROD_DIA / 2)
                DaPoint2.X = DIMS.Flange2FaceFlangeBottomEnd.X + (_AxialExtension / 2) + (CurrentNut.NUT_H * 2)
                DaPoint2.Y = (DIMS.Flange2FaceFlangeBottomEnd.Y - CurrentLug.LUG_HT) + (CurrentLug.LUG_HOLE_DIS) - (CurrentLug.LUG_ROD_DIA / 2)
                DU.DrawLine(GR, PENS.Bpen4, DaPoint1, DaPoint2)
            Else
                ' Different fitting types draw no rods and only add a message; GenerateBOM applies
                ' the same rule.
                LastCalculationError = LastCalculationError & "Tie Rods/Limit Rods option must have the same " & _
                                       "both end fittings. Please Consult Factory." & vbLf
            End If
        End If

        ' * Center of pipe TOP
        DaPoint1.X = DIMS.Flange1FaceBottomEnd.X - _BellowID / 20
        ' The centre line overhangs the fitting faces by ID / 20 at each end, e.g. 0.2 for ID 4.
        DaPoint1.Y = DIMS.BellowCenterStart.Y
        ' * Center of pipe BOTTOM
        DaPoint2.X = DIMS.Flange2FaceBottomEnd.X + _BellowID / 20
        DaPoint2.Y = DIMS.BellowCenterEnd.Y

        ' The centre line is drawn with CB_PEN2 in dash-dot style.
        DU.DrawLine(GR, CB_PEN2, DaPoint1, DaPoint2)

        ' * Draw dimensions
        DrawDimensions(GR)

        ' * Go back
        GR.Restore(GState)
    End Sub


    ''' <summary>
    ''' Draws the bellow end fitting 1 and 2.
    ''' </summary>
    ''' <param name="GR">The graphics object.</param>
    ''' <remarks></remarks>
    Private Sub DrawEndFittings(ByRef GR As Graphics)
        ' End 1 is drawn toward −X from BellowCenterStart (dirEAST rotates 180°) and end 2 toward
        ' +X from BellowCenterEnd. The DIMS face points for DrawDimensions are set along the way.
        ' Missing flange data exits the whole routine, so a failure at end 1 also leaves end 2
        ' undrawn.
        Dim GState, GState1 As GraphicsState
        Dim DaPoint1, DaPoint2 As PointF
        Dim util As New DrawingUtilities
        Dim EndPieceLength As Single

        ' * End fitting 1 selection
        Select Case _Fitting1Type
            Case "FF150", "FF300", "RF150", "RF300"
                ' * flanges
                Dim mFlange1 As New Part_Flange(_Fitting1Type, _
                                                _MaterialType, _
                                                _NominalPipeID, _
                                                XML_FlangeInfo)
                If mFlange1.mO = 0 Then
                    LastCalculationError = LastCalculationError & "Flange data for nominal pipe " & _NominalPipeID & " not found. " & _
                                         "Select <WELD> or <NONE> for end fitting." & vbLf
                    Exit Sub
                End If

                ' * Center of end fitting
                DaPoint1.X = DIMS.BellowCenterStart.X - mFlange1.mY - _Gap1
                ' The flange side view is centred past the bellow start by mY plus gap 1.
                DaPoint1.Y = DIMS.BellowCenterStart.Y
                mFlange1.Parts_DrawFlangeSideView(GR, PENS.Bpen4, _Fitting1Type, _NominalPipeID, DaPoint1, Globals.Direction.dirWEST, True)

                ' * Bellow Front Center
                DIMS.BellowFrontCenter.X = DIMS.BellowCenterStart.X - mFlange1.mY - _Gap1 - (mFlange1.mO / 1.5)
                ' The front view sits a further mO / 1.5 to the side, e.g. 6 for mO 9; tie rod
                ' lugs are drawn around this point.
                DIMS.BellowFrontCenter.Y = DIMS.BellowCenterStart.Y

                ' * Draw end fitting 1 front view
                DaPoint1.X = DIMS.BellowFrontCenter.X
                DaPoint1.Y = DIMS.BellowFrontCenter.Y

                ' * Flange end
                mFlange1.Parts_DrawFlangeFrontView(GR, PENS.Bpen4, _Fitting1Type, _NominalPipeID, DaPoint1)

                ' * End of bellow coll
                DIMS.Flange1FaceTopEnd.X = DIMS.BellowCenterStart.X - _Gap1 - mFlange1.mY
                ' Face points at ± mR / 2 about the axis.
                DIMS.Flange1FaceTopEnd.Y = DIMS.BellowCenterStart.Y + (mFlange1.mR / 2)
                '* End of bellow coll
                DIMS.Flange1FaceBottomEnd.X = DIMS.BellowCenterStart.X - _Gap1 - mFlange1.mY
                DIMS.Flange1FaceBottomEnd.Y = DIMS.BellowCenterStart.Y - (mFlange1.mR / 2)
                ' * End of Flange
                DIMS.Flange1FaceFlangeTopEnd.X = DIMS.BellowCenterStart.X - _Gap1 - mFlange1.mY + IIf(mFlange1.mY = mFlange1.mQ, 0, 0.5 / 8)
                ' The edge points move 0.0625 toward the bellow only when mY differs from mQ.
                DIMS.Flange1FaceFlangeTopEnd.Y = DIMS.BellowCenterStart.Y + (mFlange1.mO / 2)

                '* End of Flange
                DIMS.Flange1FaceFlangeBottomEnd.X = DIMS.BellowCenterStart.X - _Gap1 - mFlange1.mY + IIf(mFlange1.mY = mFlange1.mQ, 0, 0.5 / 8)
                DIMS.Flange1FaceFlangeBottomEnd.Y = DIMS.BellowCenterStart.Y - (mFlange1.mO / 2)
                ' A gap above _GapMax is drawn as a pipe piece of _GapPipe1 plus a band of
                ' _GapBandMin at the bellow.
                If _Gap1 > _GapMax Then
                    Dim xrt As Single       'leng edge->bellow (flange or weld)
                    xrt = _Gap1 + mFlange1.mY - _GapFlangeWeld
                    xrt = _GapPipe1

                    AddWeldEndPiece(GR, PENS.Bpen4, xrt, DIMS.BellowCenterStart, Globals.Direction.dirEAST)
                    AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), _GapBandMin, DIMS.BellowCenterStart, Globals.Direction.dirEAST)
                Else
                    ' A floating flange piece spans gap 1 plus mY, e.g. 0.125 + 1 = 1.125.
                    If OptionsFlotFlange = True Then
                        Dim xrt As Single       'leng edge->bellow (pipe length or collar length based)
                        xrt = _Gap1 + mFlange1.mY
                        AddFlotFlangePiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), xrt, DIMS.BellowCenterStart, Globals.Direction.dirEAST)
                    Else
                        'because flange 1 have always leg
                        Dim xrt As Single       'leng edge->bellow (pipe length or collar length based)
                        ' Otherwise a plain collar of the calculated collar length is drawn.
                        xrt = _BellowCollarLength1
                        AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), xrt, DIMS.BellowCenterStart, Globals.Direction.dirEAST)
                    End If
                End If
            Case "WELD40"
                ' A weld end draws gap 1 of pipe over its collar.
                AddWeldEndPiece(GR, PENS.Bpen4, _Gap1, DIMS.BellowCenterStart, Globals.Direction.dirEAST)
                AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), _BellowCollarLength1, DIMS.BellowCenterStart, Globals.Direction.dirEAST)

                ' * End of Flange
                DIMS.Flange1FaceFlangeTopEnd.X = DIMS.BellowCenterStart.X - _Gap1
                ' The weld end point at pipe OD / 2 feeds the overall dimension in DrawDimensions.
                DIMS.Flange1FaceFlangeTopEnd.Y = DIMS.BellowCenterStart.Y + (_NominalPipeOD / 2)

            Case "NONE00", "OTHER0"
                ' A no-fitting end is just a collar of gap 1, with its end point on the bellow ID.
                AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), _Gap1, DIMS.BellowCenterStart, Globals.Direction.dirEAST)
                ' * End of Flange
                DIMS.Flange1FaceFlangeTopEnd.X = DIMS.BellowCenterStart.X - _Gap1
                DIMS.Flange1FaceFlangeTopEnd.Y = DIMS.BellowCenterStart.Y + (_BellowID / 2)
        End Select

        ' * End fitting 2 selection
        Select Case _Fitting2Type
            ' End 2 mirrors end 1 with dirWEST, so no rotation is applied and pieces extend toward
            ' +X.
            Case "FF150", "FF300", "RF150", "RF300"
                ' * flanges
                Dim mFlange2 As New Part_Flange(_Fitting2Type, _
                                                _MaterialType, _
                                                _NominalPipeID, _
                                                XML_FlangeInfo)
                ' * Flange data => point of insertion for flange 2
                If mFlange2.mO = 0 Then
                    LastCalculationError = LastCalculationError & "Flange data for nominal pipe " & _NominalPipeID & " not found. " & _
                                         "Select <WELD> or <NONE> for end fitting." & vbLf
                    Exit Sub
                End If
                ' * Center of end fitting
                DaPoint1.X = DIMS.BellowCenterEnd.X + mFlange2.mY + _Gap2
                DaPoint1.Y = DIMS.BellowCenterEnd.Y
                mFlange2.Parts_DrawFlangeSideView(GR, PENS.Bpen4, _Fitting2Type, _NominalPipeID, DaPoint1, Globals.Direction.dirEAST, True)

                ' * Flange data => point of insertion for flange 2
                ' * End of Flange
                DIMS.Flange2FaceTopEnd.X = DIMS.BellowCenterEnd.X + _Gap2 + mFlange2.mY
                DIMS.Flange2FaceTopEnd.Y = DIMS.BellowCenterEnd.Y + (mFlange2.mR / 2)

                DIMS.Flange2FaceBottomEnd.X = DIMS.BellowCenterEnd.X + _Gap2 + mFlange2.mY
                DIMS.Flange2FaceBottomEnd.Y = DIMS.BellowCenterEnd.Y - (mFlange2.mR / 2)

                DIMS.Flange2FaceFlangeTopEnd.X = DIMS.BellowCenterEnd.X + _Gap2 + mFlange2.mY - IIf(mFlange2.mY = mFlange2.mQ, 0, 0.5 / 8)
                DIMS.Flange2FaceFlangeTopEnd.Y = DIMS.BellowCenterEnd.Y + (mFlange2.mO / 2)

                DIMS.Flange2FaceFlangeBottomEnd.X = DIMS.BellowCenterEnd.X + _Gap2 + mFlange2.mY - IIf(mFlange2.mY = mFlange2.mQ, 0, 0.5 / 8)
                DIMS.Flange2FaceFlangeBottomEnd.Y = DIMS.BellowCenterEnd.Y - (mFlange2.mO / 2)

                ' A gap 2 above _GapMax draws a pipe of _GapPipe2 and a band; otherwise a collar.
                If _Gap2 > _GapMax Then
                    Dim xrt As Single       'leng edge->bellow (flange or weld)
                    xrt = _Gap2 + mFlange2.mY - _GapFlangeWeld
                    xrt = _GapPipe2
                    AddWeldEndPiece(GR, PENS.Bpen4, xrt, DIMS.BellowCenterEnd, Globals.Direction.dirWEST)
                    AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), _GapBandMin, DIMS.BellowCenterEnd, Globals.Direction.dirWEST)
                Else
                    Dim xrt As Single       'leng edge->bellow (flange or weld)
                    xrt = _BellowCollarLength2
                    AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), xrt, DIMS.BellowCenterEnd, Globals.Direction.dirWEST)
                End If


            Case "WELD40"
                ' A weld end draws gap 2 of pipe over its collar.
                AddWeldEndPiece(GR, PENS.Bpen4, _Gap2, DIMS.BellowCenterEnd, Globals.Direction.dirWEST)
                AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), _BellowCollarLength2, DIMS.BellowCenterEnd, Globals.Direction.dirWEST)

                ' * End of Flange
                DIMS.Flange2FaceFlangeTopEnd.X = DIMS.BellowCenterEnd.X + _Gap2
                DIMS.Flange2FaceFlangeTopEnd.Y = DIMS.BellowCenterEnd.Y + (_NominalPipeOD / 2)

            Case "NONE00", "OTHER0"
                ' A no-fitting end is just a collar of gap 2, with its end point on the bellow ID.
                AddBellowEndPiece(GR, PENS.Bpen4, _BellowID + (_MaterialThickness * 2), _Gap2, DIMS.BellowCenterEnd, Globals.Direction.dirWEST)
                ' * End of Flange
                DIMS.Flange2FaceFlangeTopEnd.X = DIMS.BellowCenterEnd.X + _Gap2
                DIMS.Flange2FaceFlangeTopEnd.Y = DIMS.BellowCenterEnd.Y + (_BellowID / 2)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the bellow end fitting sleev using the supplied drawing specifications.
    ''' </summary>
    ''' <param name="mGR">The graphics object to draw on.</param>
    ''' <param name="mPen">The pen to draw with.</param>
    ''' <param name="mBellowID">The bellow ID.</param>
    ''' <param name="mEndPieceLength">The end fitting sleev length.</param>
    ''' <param name="mInsPoint">The insertion point.</param>
    ''' <param name="mDirection">The drawing direction.</param>
    ''' <remarks></remarks>
    Private Sub AddBellowEndPiece(ByRef mGR As Graphics, _
                                  ByVal mPen As Pen, _
                                  ByVal mBellowID As Single, _
                                  ByVal mEndPieceLength As Single, _
                                  ByVal mInsPoint As PointF, _
                                  ByVal mDirection As Globals.Direction)
        Dim mGState As GraphicsState
        Dim mP0, mP1 As PointF
        Dim util As New Utilities
        Dim DU As New DrawingUtilities

        ' The saved state is restored at the end, so the move and rotation do not leak to the
        ' caller. dirEAST turns 180°, dirNORTH 90°, dirSOUTH 270°, and dirWEST leaves the axes as
        ' they are.
        mGState = mGR.Save()
        ' * Translate
        mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)
        ' * Rotate based on the supplied direction
        Select Case mDirection
            Case Globals.Direction.dirNORTH
                mGR.RotateTransform(90)
            Case Globals.Direction.dirEAST
                mGR.RotateTransform(180)
            Case Globals.Direction.dirSOUTH
                mGR.RotateTransform(270)
            Case Globals.Direction.dirWEST
        End Select
        ' * Draw dims
        If mEndPieceLength = 0 Then
            ' A zero length draws only the end line at x = 0.
            mP0.X = mEndPieceLength : mP0.Y = mBellowID / 2
            mP1.X = mEndPieceLength : mP1.Y = -(mBellowID / 2)
            DU.DrawLine(mGR, mPen, mP0, mP1)
        Else
            ' Otherwise three sides are drawn: the far end and the two long edges at ± width / 2.
            ' The side at x = 0, against the bellow, stays open.
            mP0.X = mEndPieceLength : mP0.Y = mBellowID / 2
            mP1.X = mEndPieceLength : mP1.Y = -(mBellowID / 2)
            DU.DrawLine(mGR, mPen, mP0, mP1)

            mP0.X = 0 : mP0.Y = mBellowID / 2
            mP1.X = mEndPieceLength : mP1.Y = mBellowID / 2
            DU.DrawLine(mGR, mPen, mP0, mP1)

            mP0.X = 0 : mP0.Y = -(mBellowID / 2)
            mP1.X = mEndPieceLength : mP1.Y = -(mBellowID / 2)
            DU.DrawLine(mGR, mPen, mP0, mP1)
        End If
        mGR.Restore(mGState)
    End Sub

    ''' <summary>
    ''' Draws the floating flange end piece using the supplied drawing specifications.
    ''' </summary>
    ''' <param name="mGR">The graphics object to draw on.</param>
    ''' <param name="mPen">The pen to draw with.</param>
    ''' <param name="mBellowID">The bellow ID.</param>
    ''' <param name="mEndPieceLength">The end fitting sleev length.</param>
    ''' <param name="mInsPoint">The insertion point.</param>
    ''' <param name="mDirection">The drawing direction.</param>
    ''' <remarks></remarks>
    Private Sub AddFlotFlangePiece(ByRef mGR As Graphics, _
                                  ByVal mPen As Pen, _
                                  ByVal mBellowID As Single, _
                                  ByVal mEndPieceLength As Single, _
                                  ByVal mInsPoint As PointF, _
                                  ByVal mDirection As Globals.Direction)
        Dim mGState As GraphicsState
        Dim mP0, mP1 As PointF
        Dim util As New Utilities
        Dim DU As New DrawingUtilities
        Dim FF_Path1 As New GraphicsPath
        Dim FF_Path2 As New GraphicsPath
        Dim GradBrush As Brush
        ' btw, twice the material thickness (e.g. 0.02), is the radius where the sleeve turns out
        ' into the flange face.
        Dim btw As Single = _MaterialThickness * 2
        Dim th As Single = 0.5
        Dim cA, cB As Color

        cA = Color.FromArgb(255, 230, 230, 230)
        cB = Color.FromArgb(255, 250, 250, 250)

        ' The saved state is restored at the end, so the move and rotation do not leak to the
        ' caller.
        mGState = mGR.Save()
        ' * Translate
        mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)
        ' * Rotate based on the supplied direction
        Select Case mDirection
            Case Globals.Direction.dirNORTH
                mGR.RotateTransform(90)
            Case Globals.Direction.dirEAST
                mGR.RotateTransform(180)
            Case Globals.Direction.dirSOUTH
                mGR.RotateTransform(270)
            Case Globals.Direction.dirWEST
        End Select
        ' * Draw dims
        If mEndPieceLength = 0 Then
            mP0.X = mEndPieceLength : mP0.Y = mBellowID / 2
            mP1.X = mEndPieceLength : mP1.Y = -(mBellowID / 2)
            DU.DrawLine(mGR, mPen, mP0, mP1)
        Else
            mP0.X = 0 : mP0.Y = mBellowID / 2
            mP1.X = mEndPieceLength : mP1.Y = mBellowID / 2
            FF_Path1.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)
            FF_Path2.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)

            mP0.X = mEndPieceLength : mP0.Y = (mBellowID / 2) + btw
            FF_Path1.AddArc(mP0.X - btw, mP0.Y - btw, btw * 2, btw * 2, 270, 90)
            FF_Path2.AddArc(mP0.X - btw, mP0.Y - btw, btw * 2, btw * 2, 270, 90)

            ' In the stroked outline, the outer face line reaches th = 0.5 beyond the sleeve on
            ' both sides; the fill outline stops at btw.
            mP0.X = mEndPieceLength + btw : mP0.Y = (mBellowID / 2) + th
            mP1.X = mEndPieceLength + btw : mP1.Y = -(mBellowID / 2) - th
            FF_Path2.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)

            mP0.X = mEndPieceLength + btw : mP0.Y = (mBellowID / 2) + btw
            mP1.X = mEndPieceLength + btw : mP1.Y = -(mBellowID / 2) - btw
            FF_Path1.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)

            mP0.X = mEndPieceLength : mP0.Y = -(mBellowID / 2) - btw
            FF_Path1.AddArc(mP0.X - btw, mP0.Y - btw, btw * 2, btw * 2, 90, -90)
            FF_Path2.AddArc(mP0.X - btw, mP0.Y - btw, btw * 2, btw * 2, 90, -90)

            mP0.X = mEndPieceLength : mP0.Y = -(mBellowID / 2)
            mP1.X = 0 : mP1.Y = -(mBellowID / 2)
            FF_Path1.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)
            FF_Path2.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)

            mP0.X = 0 : mP0.Y = -(mBellowID / 2)
            mP1.X = 0 : mP1.Y = (mBellowID / 2)
            FF_Path1.AddLine(mP0.X, mP0.Y, mP1.X, mP1.Y)

            ' FF_Path1 is closed and filled white, covering whatever is drawn beneath it; then
            ' FF_Path2, which is left open, is stroked as the visible outline.
            FF_Path1.CloseFigure()

            Dim P1 As New PointF(mEndPieceLength - btw, 0)
            Dim P2 As New PointF(mEndPieceLength + btw, 0)
            GradBrush = New LinearGradientBrush(P1, P2, cA, cB)

            mGR.FillPath(Brushes.White, FF_Path1)
            mGR.DrawPath(mPen, FF_Path2)
        End If
        mGR.Restore(mGState)
    End Sub

    ''' <summary>
    ''' Draws the bellow end fitting weld using the supplied drawing specifications.
    ''' </summary>
    ''' <param name="mGR">The graphics object to draw on.</param>
    ''' <param name="mPen">The pen to draw with.</param>
    ''' <param name="mEndPieceLength">The end fitting sleev length.</param>
    ''' <param name="mInsPoint">The insertion point.</param>
    ''' <param name="mDirection">The drawing direction.</param>
    ''' <remarks></remarks>
    Private Sub AddWeldEndPiece(ByRef mGR As Graphics, _
                                 ByVal mPen As Pen, _
                                 ByVal mEndPieceLength As Single, _
                                 ByVal mInsPoint As PointF, _
                                 ByVal mDirection As Globals.Direction)
        Dim mGState As GraphicsState
        Dim util As New Utilities
        Dim DU As New DrawingUtilities
        Dim p1, p2 As PointF
        Dim topPath As New GraphicsPath
        Dim botPath As New GraphicsPath
        Dim fillPath As New GraphicsPath
        Dim P1_2, P2_2 As PointF
        Dim GradBrush As Brush
        Dim cA, cB As Color

        ' Draws a pipe piece of length mEndPieceLength with wall _NominalPipeWallThickness.
        ' fillPath is the wall at +OD / 2, topPath the wall at −OD / 2, and botPath the bore
        ' between them. For OD 4.5 and wall 0.237, each wall runs from 2.25 to 2.013 from the
        ' axis.
        cA = Color.FromArgb(255, 230, 230, 230)
        cB = Color.FromArgb(255, 250, 250, 250)

        mGState = mGR.Save()
        ' * Translate
        mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)
        ' * Rotate based on the supplied direction
        Select Case mDirection
            Case Globals.Direction.dirNORTH
                mGR.RotateTransform(90)
            Case Globals.Direction.dirEAST
                mGR.RotateTransform(180)
            Case Globals.Direction.dirSOUTH
                mGR.RotateTransform(270)
            Case Globals.Direction.dirWEST
        End Select
        ' * Draw dims
        ' * insertion point - west
        If mEndPieceLength > 0 Then
            p1.X = 0 : p1.Y = _NominalPipeOD / 2
            p2.X = 0 : p2.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = 0 : p1.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            p2.X = mEndPieceLength : p2.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            p2.X = mEndPieceLength : p2.Y = (_NominalPipeOD / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = (_NominalPipeOD / 2)
            p2.X = 0 : p2.Y = (_NominalPipeOD / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            fillPath.CloseFigure()

            p1.X = 0 : p1.Y = -(_NominalPipeOD / 2)
            p2.X = 0 : p2.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            topPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = 0 : p1.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            p2.X = mEndPieceLength : p2.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            topPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            p2.X = mEndPieceLength : p2.Y = -(_NominalPipeOD / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            topPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = -(_NominalPipeOD / 2)
            p2.X = 0 : p2.Y = -(_NominalPipeOD / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            topPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            topPath.CloseFigure()

            p1.X = 0 : p1.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            p2.X = mEndPieceLength : p2.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            botPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            p2.X = mEndPieceLength : p2.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            botPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            p2.X = 0 : p2.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            topPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = 0 : p1.Y = -(_NominalPipeOD / 2) + _NominalPipeWallThickness
            p2.X = 0 : p2.Y = (_NominalPipeOD / 2) - _NominalPipeWallThickness
            DU.DrawLine(mGR, mPen, p1, p2)
            botPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            botPath.CloseFigure()
        End If

        ' For dirEAST the gradient ends are swapped so that, after the 180° turn, the bore shading
        ' runs the same way on the page at both ends.
        If mDirection = Globals.Direction.dirEAST Then
            P1_2.X = 0 : P1_2.Y = -((_NominalPipeOD / 2) + (_NominalPipeWallThickness))
            P2_2.X = 0 : P2_2.Y = (_NominalPipeOD / 2) - (_NominalPipeWallThickness)
        Else
            P1_2.X = 0 : P1_2.Y = (_NominalPipeOD / 2) - (_NominalPipeWallThickness)
            P2_2.X = 0 : P2_2.Y = -((_NominalPipeOD / 2) + (_NominalPipeWallThickness))
        End If
        GradBrush = New LinearGradientBrush(P1_2, P2_2, cA, cB)
        mGR.FillPath(GradBrush, botPath)
        mGR.DrawPath(mPen, botPath)

        ' Both walls are filled dark gray after the bore, so they are painted over its edges.
        mGR.FillPath(Brushes.DarkGray, fillPath)
        mGR.DrawPath(mPen, fillPath)

        mGR.FillPath(Brushes.DarkGray, topPath)
        mGR.DrawPath(mPen, topPath)

        mGR.Restore(mGState)
    End Sub

    ''' <summary>
    ''' Draws the bellow flow liner using the supplied drawing specifications.
    ''' </summary>
    ''' <param name="mGR">The graphics object to draw on.</param>
    ''' <param name="mPen">The pen to draw with.</param>
    ''' <param name="mEndPieceLength">The liner length.</param>
    ''' <param name="mInsPoint">The insertion point.</param>
    ''' <param name="mDirection">The drawing direction.</param>
    ''' <remarks></remarks>
    Private Sub AddFlowLiner(ByRef mGR As Graphics, _
                             ByVal mPen As Pen, _
                             ByVal mEndPieceLength As Single, _
                             ByVal mInsPoint As PointF, _
                             ByVal mDirection As Globals.Direction)
        Dim mGState As GraphicsState
        Dim util As New Utilities
        Dim DU As New DrawingUtilities
        Dim p1, p2 As PointF
        Dim topPath As New GraphicsPath
        Dim botPath As New GraphicsPath
        Dim fillPath As New GraphicsPath
        Dim P1_2, P2_2 As PointF
        Dim NomPipeOD_Modifyed As Single
        Dim GradBrush As Brush
        Dim cA, cB As Color

        cA = Color.FromArgb(255, 230, 230, 230)
        cB = Color.FromArgb(255, 250, 250, 250)

        mGState = mGR.Save()
        ' * Translate
        mGR.TranslateTransform(mInsPoint.X, mInsPoint.Y)
        ' * Rotate based on the supplied direction
        Select Case mDirection
            Case Globals.Direction.dirNORTH
                mGR.RotateTransform(90)
            Case Globals.Direction.dirEAST
                mGR.RotateTransform(180)
            Case Globals.Direction.dirSOUTH
                mGR.RotateTransform(270)
            Case Globals.Direction.dirWEST
        End Select
        ' * Draw dims
        ' * insertion point - west
        ' OptionsLinerSheetThickness
        OptionsLinerSheetThickness = 0

        ' The result goes to the public OptionsLinerSheetThickness, so that field is only current
        ' after a drawing with the liner option on.
        Select Case _NominalPipeOD
            ' The first matching case wins, so 3 gives 0.024, 12 gives 0.036 and 24 gives 0.048.
            ' An OD between 24 and 26 matches no case and keeps 0.
            Case 0 To 3
                OptionsLinerSheetThickness = 0.024
            Case 3 To 12
                OptionsLinerSheetThickness = 0.036
            Case 12 To 24
                OptionsLinerSheetThickness = 0.048
            Case 26 To 48
                OptionsLinerSheetThickness = 0.075
        End Select

        ' A liner longer than 18 thickens by √(length / 18), e.g. 36 gives ×1.414, turning 0.036
        ' into about 0.051.
        If mEndPieceLength > 18 Then OptionsLinerSheetThickness = OptionsLinerSheetThickness * Math.Sqrt(mEndPieceLength / 18)
        If OptionsLinerVelocity > 100 Then OptionsLinerSheetThickness = OptionsLinerSheetThickness * Math.Sqrt(OptionsLinerVelocity / 100)

        'OptionsLinerOD
        If _GapPipe1 = 0 And _GapPipe2 = 0 Then
            ' The liner OD leaves lateral clearance inside the pipe. With no pipe pieces, OD 4.5
            ' and lateral 0.25 give 2 × (2.25 − 0.25) = 4.0.
            NomPipeOD_Modifyed = _NominalPipeOD
            OptionsLinerOD = 2 * ((_NominalPipeOD / 2) - _Lateral)
        End If
        If _GapPipe1 = 0 And _GapPipe2 > 0 Then
            ' With a pipe only at end 2, the taper starts at the pipe bore, and the liner OD is
            ' capped at that bore.
            NomPipeOD_Modifyed = _NominalPipeOD - (2 * _NominalPipeWallThickness)
            OptionsLinerOD = 2 * ((_NominalPipeOD / 2) - _Lateral)
            If OptionsLinerOD > NomPipeOD_Modifyed Then OptionsLinerOD = NomPipeOD_Modifyed
        End If
        If _GapPipe1 > 0 And _GapPipe2 = 0 Then
            NomPipeOD_Modifyed = _NominalPipeOD
            OptionsLinerOD = 2 * ((_NominalPipeOD / 2) - _NominalPipeWallThickness - _Lateral)
        End If
        ' With pipes at both ends, one wall is taken off too: wall 0.237 gives 2 × (2.25 − 0.237 −
        ' 0.25) = 3.526 inside a 4.026 bore.
        If _GapPipe1 > 0 And _GapPipe2 > 0 Then
            NomPipeOD_Modifyed = _NominalPipeOD - (2 * _NominalPipeWallThickness)
            OptionsLinerOD = 2 * ((_NominalPipeOD / 2) - _NominalPipeWallThickness - _Lateral)
        End If

        If mEndPieceLength > 0 Then
            p1.X = 0 : p1.Y = NomPipeOD_Modifyed / 2
            ' The entry is a 45° taper whose length equals the difference of the two radii, e.g.
            ' (4.5 − 4.0) / 2 = 0.25, followed by a straight run to the liner length.
            p2.X = (NomPipeOD_Modifyed / 2) - (OptionsLinerOD / 2) : p2.Y = OptionsLinerOD / 2
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = (NomPipeOD_Modifyed / 2) - (OptionsLinerOD / 2) : p1.Y = OptionsLinerOD / 2
            p2.X = mEndPieceLength : p2.Y = OptionsLinerOD / 2
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = OptionsLinerOD / 2
            p2.X = mEndPieceLength : p2.Y = -(OptionsLinerOD / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = mEndPieceLength : p1.Y = -(OptionsLinerOD / 2)
            p2.X = (NomPipeOD_Modifyed / 2) - (OptionsLinerOD / 2) : p2.Y = -(OptionsLinerOD / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = (NomPipeOD_Modifyed / 2) - (OptionsLinerOD / 2) : p1.Y = -(OptionsLinerOD / 2)
            p2.X = 0 : p2.Y = -(NomPipeOD_Modifyed / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            p1.X = 0 : p1.Y = -(NomPipeOD_Modifyed / 2)
            p2.X = 0 : p2.Y = (NomPipeOD_Modifyed / 2)
            DU.DrawLine(mGR, mPen, p1, p2)
            fillPath.AddLine(p1.X, p1.Y, p2.X, p2.Y)

            fillPath.CloseFigure()
        End If

        ' * insertion point - east
        If mDirection = Globals.Direction.dirEAST Then
            P1_2.X = 0 : P1_2.Y = -(OptionsLinerOD / 2)
            P2_2.X = 0 : P2_2.Y = OptionsLinerOD / 2
        Else
            P1_2.X = 0 : P1_2.Y = OptionsLinerOD / 2
            P2_2.X = 0 : P2_2.Y = -(OptionsLinerOD / 2)
        End If
        ' The gradient colours are reversed relative to AddWeldEndPiece, so the liner shades
        ' opposite to the pipe bore.
        GradBrush = New LinearGradientBrush(P1_2, P2_2, cB, cA)
        mGR.FillPath(GradBrush, fillPath)
        mGR.DrawPath(mPen, fillPath)

        mGR.Restore(mGState)
        '------------------------------------------------------------------------
        ' draw "flow" text 
        mGState = mGR.Save()
        ' This runs after the restore, so it is in the caller's coordinates: the "FLOW" leader
        ' lies on the axis from −length / 6 to 0, e.g. −1.29 for length 7.75, which in DrawBellow
        ' is next to the bellow start.
        mGR.ScaleTransform(1, 1)
        p1.X = -(mEndPieceLength / 6) : p1.Y = 0
        p2.X = 0 : p2.Y = 0
        DU.DrawLeader(mGR, mPen, p1, p2, _SF, "FLOW", _SF * 0.5)

        mGR.Restore(mGState)
    End Sub

    ''' <summary>Reads the bellow data, parses the data, and assigns the data to the bellow object.</summary>
    ''' <remarks>
    ''' <para>PRECONDITIONS: XML_BellowInfo datatable, NominalPipeID must be populated.</para>
    ''' <para>POSTCONDITIONS: XML_BellowInfo datatable with rows equal to number of plys.  Some fields are parsed depending on ModifyValues.</para>
    ''' </remarks>
    Public Sub ReadBellowInfo()
        '-- Data extraction utility object
        Dim DU As New Utilities
        '-- Search parameters
        Dim qfilter As String
        '-- Number of rows in the select array
        Dim rows As Integer

        '-- Dataset and datatable used for the return query
        Dim tmpDS As New DataSet("ReturnDataSet")
        ' The filter above doubles any single quote in the size so it stays a string literal; size
        ' 4 at class 150 gives ((NominalPipeID = '4') AND (NominalWorkingPressure = 150)). It
        ' needs XML_BellowInfo assigned and the size and pressure class already set.
        Dim tmpDT As New DataTable("ReturnTable")

        '-- Create filter expression for select
        qfilter = "((NominalPipeID = '" & Replace(_NominalPipeID, "'", "''") & "') AND (NominalWorkingPressure = " & _NominalWorkingPressure & "))"
        '-- Execute the query on the _BellowInfo datatable
        '-- This will become a select ploy for the underlying data cached in memory.
        '-- In ASP it will become a regular select query for the database.
        Dim xmlRows() As DataRow = _
                      XML_BellowInfo.Select(qfilter)

        ' * Read number of rows(plys)
        rows = xmlRows.GetLength(0)

        ' * Populate variables from the datarow array
        If rows > 0 Then
            ' * Bellow material thickness from select data
            _NominalPipeWallThickness = DU.Validate(xmlRows(0).Item("NominalPipeWallThickness"), "Single")
            ' Only the first matching row is read, apart from the second row's count used for the
            ' limit. Wall thickness and sheet size are always taken; everything else only when
            ' values are not modified, so a modified bellow keeps the user's geometry.
            If _ModifyValues = False Then
                ' * Convolutions from select data
                Convolutions = DU.Validate(xmlRows(0).Item("Convolutions"), "Number")
                ' Reads the second row; 1.5 × its count is stored as an Integer, e.g. 9 gives
                ' 13.5, which rounds to 14.
                _Convolutions_Max = DU.Validate(xmlRows(1).Item("Convolutions"), "Number") * 1.5
            End If
            If _ModifyValues = False Then
                ' * Bellow I. from select data
                BellowID = DU.Validate(xmlRows(0).Item("BellowID"), "Single")
            End If
            If _ModifyValues = False Then
                ' * Bellow O. from select data
                BellowOD = DU.Validate(xmlRows(0).Item("BellowOD"), "Single")
            End If
            If _ModifyValues = False Then
                ' * Calculated Plies based on the NominalPressure, WorkingPressure, NominalPipeSize
                _Plies = DU.Validate(xmlRows(0).Item("Plies"), "Number")
            End If
            If _ModifyValues = False Then
                ' * Bellow material thickness from select data
                _MaterialThickness = DU.Validate(xmlRows(0).Item("MaterialTH"), "Single")
            End If
            ' Sheet size is read regardless of ModifyValues.
            _SheetSize = DU.Validate(xmlRows(0).Item("SheetSize"), "Text")
            If _ModifyValues = False Then
                _BFL = DU.Validate(xmlRows(0).Item("BFL"), "Single")
            End If
            If _ModifyValues = False Then
                ' * Bellow Axial Compression from select data
                _AxialCompress = DU.Validate(xmlRows(0).Item("AxialCompress"), "Single")
            End If
            If _ModifyValues = False Then
                ' * Bellow Lateral movement from select data
                _Lateral = DU.Validate(xmlRows(0).Item("Lateral"), "Single")
            End If
            If _ModifyValues = False Then
                ' * Bellow Angular movement from select data
                _Angular = DU.Validate(xmlRows(0).Item("Angular"), "Single")
            End If
            If _ModifyValues = False Then
                ' * Bellow wheel-bearing inner shell from select data
                _WheelDIMInner = DU.Validate(xmlRows(0).Item("WheelDIMInner"), "Text")
            End If
            If _ModifyValues = False Then
                ' * Bellow wheel-bearing outer shell from select data
                _WheelDIMOuter = DU.Validate(xmlRows(0).Item("WheelDIMOuter"), "Text")
            End If
            If _ModifyValues = False Then
                ' * Bellow wheel-bearing outer shell from select data
                _WheelDIMSpace = DU.Validate(xmlRows(0).Item("WheelDIMSpace"), "Text")
            End If
        End If

        ' The count is stored even when it is 0, and InitializeBellow tests it before calculating.
        _NumberOfRecordsFromBatabase = rows
    End Sub

    ''' <summary>Loops through the bellow assembly parts and calculates the assembly's total cost.</summary>
    ''' <remarks>
    ''' <para>Adds new items for what is needed. Item Numbers are "FIT-XXX-XXXXX-XX-XXX-XXXXXX» and "RAW-XXX-XXXXX-XXXXX-XX-XXX-XXXXXX" where "X" represents Item Number fields.</para>
    ''' <para>Item Number parts: "PART-MATERIALCLASS-DESCRIPTION-EndFittingTYPE-NominalSizexMATERIAL.XX"</para>
    ''' <para>XXX - Material Class; XXXXSS - ID Code; XX - One or more characters; XXX- two characters; XXX - 3 characters; XXXXSS four characters/digits and 1 symbol</para>
    ''' </remarks>
    Public Sub GenerateBOM()
        ' In public-use mode no BOM is built, so _BOMCollection and _TotalCost keep their earlier
        ' values.
        If RunMode = Globals.ApplicationMode.PublicUse Then Exit Sub

        Dim mAssemblyPartCollection As New AssemblyPartCollection

        ' * Validate Pipe Size and Working Pressure code
        Dim mPipeSizeCode As String = IIf(CSng(_NominalPipeID) * 10 < 100, ("0" & CSng(_NominalPipeID) * 10).ToString, (CSng(_NominalPipeID) * 10).ToString)
        ' Both codes are zero-padded to three characters below 100. Size 4 gives 40, then "040";
        ' size 2.5 gives "025"; size 12 gives "120". Pressure class 75 gives "075" and 150 gives
        ' "150".
        Dim mWorkingPressureCode As String = IIf(_NominalWorkingPressure < 100, ("0" & _NominalWorkingPressure).ToString, _NominalWorkingPressure.ToString)
        Dim mMaterialCodeMAT, mMaterialCodeExt As String
        Dim mMaterialCodeLN As String
        Dim mItemTotalLength1, mItemTotalLength2 As Single
        Dim mItemTotalLength1Txt, mItemTotalLength2Txt As String

        ' * Flange and Pipe material type and number code
        Select Case _MaterialType
            Case "optMatCS" : mMaterialCodeMAT = "STL"
            Case "optMat304SS" : mMaterialCodeMAT = "SS4"
            Case "optMat316SS" : mMaterialCodeMAT = "ST6"
            ' Any other material type exits before the collection is stored, so the earlier BOM
            ' and cost remain.
            Case Else : Exit Sub
        End Select

        '------------------------------------------------------------------------------
        ' * Bellow material code
        Select Case _BellowMaterial
            ' Bellow material codes "1" to "5" map to the sheet material text; anything else uses
            ' "NON".
            Case "1", "2" : mMaterialCodeLN = "304"
            Case "3", "4" : mMaterialCodeLN = "316"
            Case "5" : mMaterialCodeLN = "321"
            Case Else : mMaterialCodeLN = "NON"     ' * No material code use temporarily
        End Select
        mMaterialCodeExt = mMaterialCodeMAT

        '******************************************************************************
        ' * Add End Fitting
        Dim tmpItemName1 = "FIT-FLGSLO-" & mPipeSizeCode & "-" & _Fitting1TypeEx & "-" & mMaterialCodeMAT
        ' Identical end types give one flange line with quantity 2; different types give one line
        ' per end. Example: "FIT-FLGSLO-040-150RF-STL".
        mAssemblyPartCollection.AddBOMPart(tmpItemName1, IIf(_Fitting1Type.Equals(_Fitting2Type) = True, 2, 1))
        If _Fitting1Type.Equals(_Fitting2Type) = False Then
            ' * Add End Fitting
            Dim tmpItemName2 = "FIT-FLGSLO-" & mPipeSizeCode & "-" & _Fitting2TypeEx & "-" & mMaterialCodeMAT
            mAssemblyPartCollection.AddBOMPart(tmpItemName2)
        End If

        ' * Add bellow material
        mItemTotalLength2Txt = Math.Round((_ConvolutionMatLength * _Convolutions_Cal) + _BellowCollarLength1 + _BellowCollarLength2, 2).ToString
        ' One sheet line per ply, numbered from 1, e.g. "RAW-SHT-304-150-040-1" for the first ply.
        For i As Short = 1 To (_Plies)
            ' * Add bellow material
            Dim tmpItemName = "RAW-SHT-" & mMaterialCodeLN & "-" & mWorkingPressureCode & "-" & mPipeSizeCode & "-" & i
            mAssemblyPartCollection.AddBOMPart(tmpItemName, "1")
        Next

        '******************************************************************************
        ' * Add Pipe (generally from the mildsteel S-40 ex: 17-117-9.125 x 12 S-80)
        ' * Create Item Number
        Dim tmpItemPipe = "RAW-PIPE-S40-" & mPipeSizeCode & "-" & mMaterialCodeExt

        ' * Gap lengths
        If _GapPipe1 > 0 Then _
            mItemTotalLength1 = Math.Round(_GapPipe1, 2) : mItemTotalLength1Txt = ", 1PCS @ " & Math.Round(_GapPipe1, 2) & """ Lg"
        ' In a single-line If, both colon-separated statements depend on the condition, so each
        ' length and its text are set only for an existing pipe piece.
        If _GapPipe2 > 0 Then _
            mItemTotalLength2 = Math.Round(_GapPipe2, 2) : mItemTotalLength2Txt = ", 1PCS @ " & Math.Round(_GapPipe2, 2) & """ Lg"

        ' Equal pipe lengths merge into one line: 1.5 at each end gives quantity 3 with the text
        ' ", 2PCS @ 1.5" Lg". Otherwise each existing piece gets its own line.
        If _GapPipe1 > 0 And _GapPipe1.Equals(_GapPipe2) Then
            mItemTotalLength1 = Math.Round(_GapPipe1 * 2, 2)
            mItemTotalLength1Txt = ", 2PCS @ " & Math.Round(_GapPipe1, 2) & """ Lg"
            mAssemblyPartCollection.AddBOMPart(tmpItemPipe, mItemTotalLength1, , mItemTotalLength1Txt)
        Else
            ' * Add Pipe
            If _GapPipe1 > 0 Then mAssemblyPartCollection.AddBOMPart(tmpItemPipe, mItemTotalLength1, , mItemTotalLength1Txt)
            ' * Add Pipe
            If _GapPipe2 > 0 Then mAssemblyPartCollection.AddBOMPart(tmpItemPipe, mItemTotalLength2, , mItemTotalLength2Txt)
        End If

        ' Rods need identical end types, the same rule DrawBellow applies.
        If (OptionsTieRods Or OptionsLimitRods) And (_Fitting1Type.Equals(_Fitting2Type) = True) Then
            Dim mItemTotalLengthTxt As String
            ' * End Fitting
            Dim CurrentFlange As New Part_Flange(_Fitting1Type, _
                                                 _MaterialType, _
                                                 _NominalPipeID, _
                                                 XML_FlangeInfo)

            ' * Lug Data
            Dim CurrentLug As New Part_Lug(CurrentFlange.mO, _
                                           _NominalPipeID, _
                                           _WorkingPressure, _
                                           XML_LugInfo)
            ' * Nut Data
            Dim CurrentNut As New Part_Nut(CurrentLug.LUG_ROD_DIA_FRA)
            ' Takes the three characters after the decimal point of (rod diameter + 0.0001) ×
            ' 0.01, formatted in invariant culture. For example, 0.005001 gives "005".
            Dim mRodCode = Mid(((CurrentLug.LUG_ROD_DIA + 0.0001) * 0.01).ToString(System.Globalization.CultureInfo.InvariantCulture), (((CurrentLug.LUG_ROD_DIA + 0.0001) * 0.01).ToString(System.Globalization.CultureInfo.InvariantCulture)).IndexOf(".") + 2, 3)

            ' * Add Lug
            Dim tmpItemLUG = "FIT-LUG-" & mRodCode
            mAssemblyPartCollection.AddBOMPart(tmpItemLUG, CurrentLug.LUG_QTY)
            ' * Add nut
            Dim tmpItemNut = "FIT-NUT-" & mRodCode & "-NC"
            ' Four nuts per lug plus two, e.g. 4 lugs give 18.
            mAssemblyPartCollection.AddBOMPart(tmpItemNut, (CurrentLug.LUG_QTY * 4) + 2)
            ' * Add Rod
            Dim tmpItemTieRods = "FIT-ROD-" & mRodCode
            ' A tie rod is length + 4 nut heights + extension, and the limit rod adds one more nut
            ' height. Length 10, nut 0.5 and extension 0.5 give 12.5 and 13; with 4 lugs the rod
            ' quantity is 12.5 × 3 + 13 = 50.5.
            Dim mItemTotalLengthTieRod As Single = Math.Round(_TotalAssemblyLength + (4 * CurrentNut.NUT_H) + _AxialExtension, 2)
            Dim mItemTotalLengthLimitRod As Single = Math.Round(_TotalAssemblyLength + (5 * CurrentNut.NUT_H) + _AxialExtension, 2)
            mItemTotalLengthTxt = ", " & CInt(CurrentLug.LUG_QTY - 1).ToString & "PCS @ " & _
                                  mItemTotalLengthTieRod.ToString & """ Lg, " & _
                                  "1PC @ " & (mItemTotalLengthLimitRod + CurrentNut.NUT_H).ToString & """ Lg"
            mAssemblyPartCollection.AddBOMPart(tmpItemTieRods, _
                                               Math.Round((mItemTotalLengthTieRod * CInt(CurrentLug.LUG_QTY - 1)) + mItemTotalLengthLimitRod, 2), , _
                                               mItemTotalLengthTxt)
        End If

        ' * Save bellows collection
        _BOMCollection = mAssemblyPartCollection
        ' The cost is recomputed from the collection just stored.
        _TotalCost = GetTotalCost()
    End Sub

    ''' <summary>Loops through the bellow assembly parts and calculates the assembly's total cost.</summary>
    ''' <returns>Single</returns>
    Private Function GetTotalCost() As Single
        ' Needs _BOMCollection set by GenerateBOM.
        Dim _PartCost As Single
        Dim _mAssemblyPartQty As Single
        Dim _mAssemblyPartCost As Single

        ' Sums cost × quantity for each part and rounds to cents; 2 parts at 12.5 and 3 at 4.2
        ' give 37.6, and an empty collection gives 0.
        For i As Short = 0 To _BOMCollection.Count - 1
            _mAssemblyPartCost = _BOMCollection.Item(i).PartCost
            _mAssemblyPartQty = _BOMCollection.Item(i).PartQty
            _PartCost = _PartCost + (_mAssemblyPartCost * _mAssemblyPartQty)
        Next

        Return Math.Round(_PartCost, 2)
    End Function

    '------------------------------------------------------------------------------
    ' inner structures used by Bellow object with methods
    '------------------------------------------------------------------------------

    Public Structure TextFonts

        ''' <summary>
        ''' These four sizes stay fixed; the sm to xlg fonts below scale with resolution.
        ''' </summary>
        Public mFONT_08 As Font
        Public mFONT_10 As Font
        Public mFONT_14 As Font
        Public mFONT_16 As Font

        Public mFONTsm As Font
        Public mFONTmd As Font
        Public mFONTlg As Font
        Public mFONTxlg As Font

        Public txtHTsm As Single
        Public txtHTmd As Single
        Public txtHTlg As Single
        Public txtHTxlg As Single

        Public Sub SetFonts(ByVal mResSF As Single)

            ' Point sizes scale with the resolution factor, e.g. ResolutionSF 2 gives 16, 20, 28
            ' and 32.
            txtHTsm = 8 * mResSF
            txtHTmd = 10 * mResSF
            txtHTlg = 14 * mResSF
            txtHTxlg = 16 * mResSF

            mFONTsm = New Font("Arial", txtHTsm, FontStyle.Regular, GraphicsUnit.Point, 0)
            mFONTmd = New Font("Arial", txtHTmd, FontStyle.Regular, GraphicsUnit.Point, 0)
            mFONTlg = New Font("Arial", txtHTlg, FontStyle.Regular, GraphicsUnit.Point, 0)
            mFONTxlg = New Font("Arial", txtHTxlg, FontStyle.Regular, GraphicsUnit.Point, 0)

            mFONT_08 = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            mFONT_10 = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, 0)
            mFONT_14 = New Font("Arial", 14, FontStyle.Regular, GraphicsUnit.Point, 0)
            mFONT_16 = New Font("Arial", 16, FontStyle.Regular, GraphicsUnit.Point, 0)
        End Sub
    End Structure

    ''' <summary>
    ''' Pens sized so that line weight on the page stays roughly constant whatever drawing scale is
    ''' used.
    ''' </summary>
    Private Structure DrawingPens

        Public Bpen0 As Pen
        Public Bpen1 As Pen

        Public Bpen2 As Pen
        Public Bpen3 As Pen
        Public Bpen4 As Pen
        Public Bpen5 As Pen

        Public Sub SetPens(ByVal mSF As Single)
            Dim DPW0 As Single = 0

            ' Dividing by mSF cancels DrawBellow's scaling: with mSF 40 and ResolutionSF 1, Bpen4
            ' is 0.01875 drawing units, which becomes 0.675 device units after the 0.9 × 40 scale.
            ' Bpen0 has width 0 and always draws one pixel wide.
            Dim DPW1 As Single = 0.05 / mSF * ResolutionSF
            Dim DPW2 As Single = 0.25 / mSF * ResolutionSF
            Dim DPW3 As Single = 0.5 / mSF * ResolutionSF
            Dim DPW4 As Single = 0.75 / mSF * ResolutionSF
            Dim DPW5 As Single = 1.25 / mSF * ResolutionSF

            Bpen0 = New Pen(Color.Black, DPW0)      'printing pen
            Bpen1 = New Pen(Color.Black, DPW1)      'for printing in real life size
            Bpen2 = New Pen(Color.Black, DPW2)
            Bpen3 = New Pen(Color.Black, DPW3)
            Bpen4 = New Pen(Color.Black, DPW4)
            Bpen5 = New Pen(Color.Black, DPW5)


        End Sub
    End Structure

    ''' <summary>
    ''' Shared drawing points in the bellow's own coordinates, where X runs along the axis from the
    ''' bellow start and Y is measured from the axis.
    ''' </summary>
    Structure Dimensions
        '------------------------------------------------------------------------------
        ' bellow drawing points
        '------------------------------------------------------------------------------
        Public BellowFrontCenter As PointF
        Public BellowCenterStart As PointF
        Public BellowCenterEnd As PointF
        Public Fitting1CenterPoint As PointF
        Public Fitting2CenterPoint As PointF
        Public Flange1FaceTopEnd As PointF
        Public Flange1FaceBottomEnd As PointF
        Public Flange2FaceTopEnd As PointF
        Public Flange2FaceBottomEnd As PointF
        Public Flange1FaceFlangeTopEnd As PointF
        Public Flange1FaceFlangeBottomEnd As PointF
        Public Flange2FaceFlangeTopEnd As PointF
        Public Flange2FaceFlangeBottomEnd As PointF
        Public Flange1BackTopEnd As PointF
        Public Flange1BackBottomEnd As PointF
        Public Flange2BackTopEnd As PointF
        Public Flange2BackBottomEnd As PointF
        Public BFLTopEnd1 As PointF
        Public BFLTopEnd2 As PointF

    End Structure
End Class
