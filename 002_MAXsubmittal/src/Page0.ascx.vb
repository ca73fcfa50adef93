' Collects a pressure booster package selection (package type, pump model, flow, pressure, suction
' pressure, voltage, panel mount and controller options) and keeps the choices in ViewState-backed
' properties across postbacks. Page_Load seeds those properties from the query string on the first
' request and rebuilds the controller option checkboxes on every request. Change handlers run
' next; each one clears the BOM and pricing grids and resets ValidSelection, which also drops the
' generated-drawing flags. The two button handlers call InsertAssemblies or InsertShopDrawings,
' which fill a BRAMELIX object and generate drawings only for a valid selection. Page_PreRender
' then rebuilds a BRAMELIX object from the stored state to enable the buttons, refill the
' dropdowns and labels, and add preview links for drawings that were generated.
Option Explicit On

Imports System.Web.UI.Page
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Data
Imports System.Drawing
Imports System.Web
Imports System.Configuration

Public Class Page0
    Inherits System.Web.UI.UserControl
    ''' <summary>
    ''' These WithEvents fields are matched by ID to the controls declared in the control's markup,
    ''' so the Handles clauses below attach to those controls; renaming a field without renaming the
    ''' markup ID breaks that link.
    ''' </summary>
    Protected WithEvents txtProjectName As System.Web.UI.WebControls.TextBox
    Protected WithEvents lstVoltage As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtProjectTag As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnPreviewImage As System.Web.UI.WebControls.ImageButton
    Protected WithEvents txtSuctionPressure As System.Web.UI.WebControls.TextBox
    Protected WithEvents optMotorEnclosure As System.Web.UI.WebControls.RadioButtonList
    Protected WithEvents imgPlaceHolder As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents CreateSubmittal As System.Web.UI.WebControls.Button
    Protected WithEvents lblP3Series As System.Web.UI.WebControls.Label
    Protected WithEvents lblP3Desc As System.Web.UI.WebControls.Label
    Protected WithEvents lblP2Series As System.Web.UI.WebControls.Label
    Protected WithEvents ctlWaitDialog As MAXsubmittal.WaitDialog
    Protected WithEvents lblP2Desc As System.Web.UI.WebControls.Label
    Protected WithEvents lstPanelMount As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblP1Series As System.Web.UI.WebControls.Label
    Protected WithEvents lstHeaderCapLocation As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ControllerOptionsPlaceHolder As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents grdpanelOptions As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblP1Desc As System.Web.UI.WebControls.Label
    Protected WithEvents grdBOM As System.Web.UI.WebControls.DataGrid
    Protected WithEvents grdPricing As System.Web.UI.WebControls.DataGrid
    Protected WithEvents CreateShopDrawings As System.Web.UI.WebControls.Button
    Protected WithEvents ShopDrawingsPlaceHolder As System.Web.UI.WebControls.PlaceHolder
    Protected WithEvents optPackageType As System.Web.UI.WebControls.RadioButtonList

    ''' <summary>
    ''' SetControllerOptions writes its StandardOptions text on every request, and InsertAssemblies
    ''' copies it into pbInfo, so it always reflects the current package type.
    ''' </summary>
    Protected WithEvents ctlControllerStandardOptions As MAXsubmittal.ControllerStandardOptions

    ''' <summary>
    ''' Its selected value starts with the pump model number followed by a space; Page_PreRender
    ''' turns that number into a pump type code.
    ''' </summary>
    Protected WithEvents lspPumpModel As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lstSystemPressure As System.Web.UI.WebControls.DropDownList
    Protected WithEvents chkFlowSwitch As System.Web.UI.WebControls.CheckBox
    Protected WithEvents lblPumpOptions As System.Web.UI.WebControls.Label
    Protected WithEvents lstSystemFlow As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtCustomerName As System.Web.UI.WebControls.TextBox
    Protected WithEvents chkPremEff As System.Web.UI.WebControls.CheckBox
    Protected WithEvents chkEqualSplit As System.Web.UI.WebControls.CheckBox
    Protected WithEvents lblDischargePressure As System.Web.UI.WebControls.Label
    Protected WithEvents optPumpMtgConfig As System.Web.UI.WebControls.RadioButtonList

    ''' <summary>
    ''' A plain field, not kept in ViewState, so it is False again at the start of every request;
    ''' only CreateSubmittal_Click sets it, and only within that same request.
    ''' </summary>
    Public GenerateSubmittal As Boolean = False
    Public SQLDatabaseName As String = "REPsubmittal"

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()


    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub


#End Region


    ''' <summary>
    ''' Fixed to GIF. It picks the branch used by every Select Case in Page_PreRender and is passed
    ''' to the drawing calls, so the preview link extensions match the files those calls are asked
    ''' to produce.
    ''' </summary>
    ReadOnly Property intGraphicsType() As Integer
        Get
            Return Globals.GraphicsOutputType.ImageGIF
        End Get
    End Property


    ''' <summary>
    ''' Empty until InsertAssemblies obtains a project ID; after that ViewState keeps it, so later
    ''' submittals and shop drawings reuse the same ID and preview file names. Page_PreRender
    ''' enables Create Shop Drawings only once it is non-empty.
    ''' </summary>
    Property ProjectID() As String
        Get
            If ViewState("ProjectID") Is Nothing Then
                Return ""
            Else
                Return CType(ViewState("ProjectID"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("ProjectID") = Value
        End Set
    End Property


    ''' <summary>
    ''' Set True by InsertAssemblies or InsertShopDrawings when the initialized system passes the
    ''' series and discharge check, and False by every change handler. Page_PreRender shows a
    ''' preview link only when this and the matching Generated flag are both True.
    ''' </summary>
    Property ValidSelection() As Boolean
        Get
            If ViewState("ValidSelection") Is Nothing Then
                Return False
            Else
                Return CBool(ViewState("ValidSelection"))
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("ValidSelection") = Value
            ' The drawings made for a selection that no longer holds are dropped with it.
            If Not Value Then
                SubmittalDrawingGenerated = False
                ShopDrawingsGenerated = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set True by CreateSubmittal_Click even when InsertAssemblies found the selection invalid; in
    ''' that case ValidSelection is already False, so Page_PreRender still hides the submittal link.
    ''' </summary>
    Property SubmittalDrawingGenerated() As Boolean
        Get
            If ViewState("SubmittalDrawingGenerated") Is Nothing Then
                Return False
            Else
                Return CBool(ViewState("SubmittalDrawingGenerated"))
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("SubmittalDrawingGenerated") = Value
        End Set
    End Property

    ''' <summary>
    ''' Set True by CreateShopDrawings_Click after InsertShopDrawings; like the submittal flag, it
    ''' only shows links together with ValidSelection.
    ''' </summary>
    Property ShopDrawingsGenerated() As Boolean
        Get
            If ViewState("ShopDrawingsGenerated") Is Nothing Then
                Return False
            Else
                Return CBool(ViewState("ShopDrawingsGenerated"))
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("ShopDrawingsGenerated") = Value
        End Set
    End Property

    ''' <summary>
    ''' A 1-based package type, with 2 when nothing was stored. Page_Load maps it to a radio index
    ''' by subtracting 1, so 3 selects the third option.
    ''' </summary>
    Property intSystemTypeValue() As Integer
        Get
            If ViewState("intSystemTypeValue") Is Nothing Then
                Return 2
            Else
                Return CInt(ViewState("intSystemTypeValue"))
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState("intSystemTypeValue") = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "CI". Page_PreRender replaces it with the type mapped from the pump model
    ''' dropdown, and both Insert methods pass it as the lead and lag pump type.
    ''' </summary>
    Property cbm_PumpModelValue() As String
        Get
            If ViewState("cbm_PumpModelValue") Is Nothing Then
                Return "CI"
            Else
                Return CStr(ViewState("cbm_PumpModelValue"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_PumpModelValue") = Value
        End Set
    End Property

    ''' <summary>
    ''' An empty value means no flow has been chosen; every reader turns empty into 0, which keeps
    ''' the buttons disabled in Page_PreRender. optPackageType_SelectedIndexChanged clears it.
    ''' </summary>
    Property cbm_FlowValue() As String
        Get
            If ViewState("cbm_FlowValue") Is Nothing Then
                Return ""
            Else
                Return CStr(ViewState("cbm_FlowValue"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_FlowValue") = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as the flow value: empty reads as 0 rated pressure, and Page_PreRender writes back
    ''' the integer parsed from the pressure dropdown.
    ''' </summary>
    Property cbm_PressureValue() As String
        Get
            If ViewState("cbm_PressureValue") Is Nothing Then
                Return ""
            Else
                Return CStr(ViewState("cbm_PressureValue"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_PressureValue") = Value
        End Set
    End Property

    ''' <summary>
    ''' Page_PreRender stores the suction pressure text here only when it is numeric, so a
    ''' non-numeric entry leaves the last good value, or "0" on a first render.
    ''' </summary>
    Property SuctionPressureValue() As String
        Get
            If ViewState("SuctionPressureValue") Is Nothing Then
                Return "0"
            Else
                Return CStr(ViewState("SuctionPressureValue"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("SuctionPressureValue") = Value
        End Set
    End Property

    Property MotorEnclosureValue() As String
        Get
            If ViewState("MotorEnclosureValue") Is Nothing Then
                Return "ODP"
            Else
                Return CStr(ViewState("MotorEnclosureValue"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("MotorEnclosureValue") = Value
        End Set
    End Property

    Property SV_FlowIndex() As Short
        Get
            If ViewState("SV_FlowIndex") Is Nothing Then
                Return 0
            Else
                Return CType(ViewState("SV_FlowIndex"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            ViewState("SV_FlowIndex") = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "Left" and is replaced only by lstPanelMount_SelectedIndexChanged; every
    ''' BRAMELIX build reads the panel location from here, not from the dropdown.
    ''' </summary>
    Property cbm_PanelLocation() As String
        Get
            If ViewState("cbm_PanelLocation") Is Nothing Then
                Return "Left"
            Else
                Return CStr(ViewState("cbm_PanelLocation"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_PanelLocation") = Value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to "600". lstVoltage_SelectedIndexChanged stores the first three characters of the
    ''' selected value, so the voltage must lead each item value.
    ''' </summary>
    Property cbm_Voltage() As String
        Get
            If ViewState("cbm_Voltage") Is Nothing Then
                Return "600"
            Else
                Return CStr(ViewState("cbm_Voltage"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_Voltage") = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds TotalPackagePrice as text after InsertAssemblies prices a valid package; it stays "0"
    ''' until then.
    ''' </summary>
    Property ListPrice() As String
        Get
            If ViewState("ListPrice") Is Nothing Then
                Return "0"
            Else
                Return CStr(ViewState("ListPrice"))
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("ListPrice") = Value
        End Set
    End Property

    ''' <summary>
    ''' The control's Load runs after the radio list has loaded its posted value, so
    ''' SetControllerOptions at the end already sees a newly chosen package type.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If (Me.Page.IsPostBack = False) Then

            ' Query string values are applied only on the first request; later postbacks keep what
            ' ViewState holds.
            If Not Request.QueryString("intSystemTypeValue") Is Nothing Then
                Try
                    ' A non-numeric value makes CInt throw and the empty Catch leaves the default
                    ' of 2. An out-of-range number is still stored in intSystemTypeValue before
                    ' the index assignment throws.
                    intSystemTypeValue = CInt(Request.QueryString("intSystemTypeValue"))
                    optPackageType.SelectedIndex = intSystemTypeValue - 1
                Catch
                End Try
            End If


            If Not Request.QueryString("cbm_PumpModelValue") Is Nothing Then
                Try
                    cbm_PumpModelValue = Request.QueryString("cbm_PumpModelValue")
                Catch
                End Try
            End If
            If Not Request.QueryString("cbm_FlowValue") Is Nothing Then
                Try
                    cbm_FlowValue = Request.QueryString("cbm_FlowValue")
                Catch
                End Try
            End If
            If Not Request.QueryString("cbm_PressureValue") Is Nothing Then
                Try
                    cbm_PressureValue = Request.QueryString("cbm_PressureValue")
                Catch
                End Try
            End If

        End If

        ' Runs on every request, postbacks included, because dynamically added checkboxes are not
        ' kept between requests. Recreating them here with the same IDs lets ASP.NET restore their
        ' checked state before the click handlers read them. Radio index 0 gives package type 1.
        SetControllerOptions(optPackageType.SelectedIndex + 1)

    End Sub

#Region "Last Steps and Commands"


    ''' <summary>
    ''' Builds the full BRAMELIX object for a submittal: the checked controller options, the stored
    ''' selection and the project details. It obtains a project ID if there is none, saves the
    ''' property collection, and for a valid selection generates the submittal drawing and prices
    ''' the package. Called only from CreateSubmittal_Click.
    ''' </summary>
    Private Sub InsertAssemblies()
        Dim i As Integer
        Dim strPanelOptions As String
        Dim strPanelOptionsID As String
        Dim iPackageType As Integer
        Dim motorEnclosure As String
        Dim pumpMtgConfig As Short
        Dim OptionsPlaceHolder As PlaceHolder
        Dim iCount As Integer
        Dim strProjectID As String

        iPackageType = optPackageType.SelectedIndex + 1
        motorEnclosure = optMotorEnclosure.SelectedValue
        ' Needs a numeric mounting configuration to be selected; an empty SelectedValue makes this
        ' conversion throw.
        pumpMtgConfig = CType(optPumpMtgConfig.SelectedValue, Short)

        OptionsPlaceHolder = CType(FindControl("ControllerOptionsPlaceHolder"), PlaceHolder)
        iCount = OptionsPlaceHolder.Controls.Count

        'now get those control's values from the page and append them to the CHTML string
        Dim chkControl As CheckBox
        ' Only CheckBox children count; the labels and literals that SetControllerOptions adds are
        ' skipped. With options A and B checked, the text becomes "A;B;" and the IDs collect in
        ' the same order.
        For i = 0 To iCount - 1
            If OptionsPlaceHolder.Controls(i).GetType.Name = "CheckBox" Then
                chkControl = CType(OptionsPlaceHolder.Controls(i), CheckBox)
                If chkControl.Checked = True Then
                    strPanelOptions &= chkControl.Text & ";"
                    strPanelOptionsID &= chkControl.ID & ";"
                End If
            End If
        Next i

        Dim utilities As New MAXutilities
        ' An ID is requested once, using the client's host address, and then kept in ViewState so
        ' every later call in this session uses the same ID.
        If ProjectID = "" Then
            Dim lngProjID As Long = utilities.RequestProjectID(Page.Request.UserHostAddress)

            strProjectID = lngProjID.ToString
            ProjectID = strProjectID
        Else
            strProjectID = ProjectID
        End If

        Dim objPAD10 As New MAXPAD10
        Dim BRAMELIX As New BRAMELIX

        ' Both strings stay Nothing when no box is checked, and are built in the same iterations,
        ' so checking one covers both. Substring drops the trailing separator, turning "A;B;" into
        ' "A;B".
        If strPanelOptions IsNot Nothing Then
            BRAMELIX.pbInfo.ControllerOptions = strPanelOptions.Substring(0, strPanelOptions.Length - 1)
            BRAMELIX.pbInfo.ControllerOptionIDs = strPanelOptionsID.Substring(0, strPanelOptionsID.Length - 1)
        End If

        BRAMELIX.pbInfo.ControllerStandardOptions = CType(ctlControllerStandardOptions.StandardOptions, String)


        BRAMELIX.ProjectID = strProjectID
        BRAMELIX.pbInfo.PackageType = iPackageType
        ' An empty stored flow becomes 0; otherwise the stored text, which Page_PreRender wrote
        ' from an integer, is converted on assignment. The pressure line below follows the same
        ' rule.
        BRAMELIX.pbInfo.SystemRatedFlow = IIf(cbm_FlowValue = String.Empty, 0, cbm_FlowValue)
        BRAMELIX.pbInfo.SystemRatedPresure = IIf(cbm_PressureValue = String.Empty, 0, cbm_PressureValue)
        ' An empty or non-numeric suction pressure becomes 0.
        BRAMELIX.pbInfo.SystemSuctionPresure = CType(IIf(IsNumeric(txtSuctionPressure.Text), txtSuctionPressure.Text, 0), Integer)
        If chkEqualSplit.Checked = True Then
            BRAMELIX.pbInfo.PumpSplit = "33-33-33"
        Else
            BRAMELIX.pbInfo.PumpSplit = "20-40-40"
        End If
        ' Lead and lag pumps get the same type and enclosure, and premium efficiency is passed as
        ' the text "True" or "False" from the checkbox.
        BRAMELIX.pbInfo.PumpLead.PumpType = cbm_PumpModelValue
        BRAMELIX.pbInfo.PumpLead.PumpMotorEnclosure = motorEnclosure
        BRAMELIX.pbInfo.PumpLead.PumpMotorPremiumEfficiency = CType(chkPremEff.Checked, String)
        BRAMELIX.pbInfo.PumpLag.PumpType = cbm_PumpModelValue
        BRAMELIX.pbInfo.PumpLag.PumpMotorEnclosure = motorEnclosure
        BRAMELIX.pbInfo.PumpLag.PumpMotorPremiumEfficiency = CType(chkPremEff.Checked, String)
        BRAMELIX.pbInfo.ProjectInformation.ProjectName = txtProjectName.Text
        BRAMELIX.pbInfo.ProjectInformation.ProjectTag = txtProjectTag.Text
        BRAMELIX.pbInfo.ProjectInformation.CustomerName = txtCustomerName.Text
        BRAMELIX.pbInfo.PumpConfiguration = CType(pumpMtgConfig, Short)
        BRAMELIX.pbInfo.PanelLocation = cbm_PanelLocation
        ' The header cap location is always "RR" here; lstHeaderCapLocation is only filled by
        ' Page_PreRender and is not read.
        BRAMELIX.pbInfo.HeaderCapLocation = "RR"
        BRAMELIX.pbInfo.SystemVoltage = cbm_Voltage
        ' Here the flow switch depends only on package type 1, not on the pump type or the flow
        ' switch checkbox used by the other two builders.
        If BRAMELIX.pbInfo.PackageType = 1 Then
            BRAMELIX.pbInfo.HasFlowSwitch = True
        Else
            BRAMELIX.pbInfo.HasFlowSwitch = False
        End If

        ' The validity test below reads PumpSeries and SystemDischargePresure, which nothing above
        ' assigns, so this call must come after every pbInfo field is filled.
        BRAMELIX.InitializeBoosterSystem()

        'here comes the new Code adding the property collection to the current order
        Dim appProperties As New ApplicationProperties
        ' The property collection is updated and written to a cookie before the validity test, so
        ' it is saved even when the selection is rejected.
        appProperties.UpdateProperties(BRAMELIX, Context)
        appProperties.SavePropertyCollectionCookie(Context)

        'Here we need to check if the Selection is valid
        If BRAMELIX.pbInfo.PumpLead.PumpSeries <> "CF" And BRAMELIX.pbInfo.PumpLag.PumpSeries <> "CF" And BRAMELIX.pbInfo.SystemDischargePresure < 175 Then
            ValidSelection = True
            ' The drawing is generated before pricing, and ListPrice keeps the total so it
            ' survives the postback.
            Call BRAMELIX.GeneratePressureBoosterSubmittal(objPAD10, intGraphicsType, True)
            Call BRAMELIX.PricePackage()

            ListPrice = CStr(BRAMELIX.pbInfo.TotalPackagePrice)

        Else
            ValidSelection = False
        End If

        objPAD10 = Nothing
        BRAMELIX = Nothing
        utilities = Nothing

    End Sub
    ''' <summary>
    ''' Builds a second BRAMELIX object from the same stored selection, without controller options,
    ''' premium efficiency or mounting configuration, and generates the suction header, discharge
    ''' header and base assembly drawings when the selection passes the same test as
    ''' InsertAssemblies. It reuses ProjectID rather than requesting one, which is why
    ''' Page_PreRender enables its button only after a project ID exists.
    ''' </summary>
    Private Sub InsertShopDrawings()
        Dim iPackageType As Integer
        Dim motorEnclosure As String

        iPackageType = optPackageType.SelectedIndex + 1
        motorEnclosure = optMotorEnclosure.SelectedValue

        Dim OptionsPlaceHolder As PlaceHolder
        OptionsPlaceHolder = CType(FindControl("ControllerOptionsPlaceHolder"), PlaceHolder)

        Dim objPAD10 As New MAXPAD10
        Dim mPBsystem As New BRAMELIX

        'Set BRAMELIX object's ProjectID to same as booster object.
        mPBsystem.ProjectID = ProjectID

        'Set BRAMELIX object's appropriate values based on the PriceBoosterPage selectvalued.
        mPBsystem.pbInfo.PackageType = iPackageType
        mPBsystem.pbInfo.SystemRatedFlow = IIf(cbm_FlowValue = String.Empty, 0, cbm_FlowValue)
        mPBsystem.pbInfo.SystemRatedPresure = IIf(cbm_PressureValue = String.Empty, 0, cbm_PressureValue)
        mPBsystem.pbInfo.SystemSuctionPresure = CType(IIf(IsNumeric(txtSuctionPressure.Text), txtSuctionPressure.Text, 0), Integer)
        If chkEqualSplit.Checked = True Then
            mPBsystem.pbInfo.PumpSplit = "33-33-33"
        Else
            mPBsystem.pbInfo.PumpSplit = "20-40-40"
        End If

        'Make sure conditional Series need to be set here otherwise fasely generated SF assembly.
        mPBsystem.pbInfo.PumpLead.PumpType = cbm_PumpModelValue
        mPBsystem.pbInfo.PumpLead.PumpMotorEnclosure = motorEnclosure

        mPBsystem.pbInfo.PumpLag.PumpType = cbm_PumpModelValue
        mPBsystem.pbInfo.PumpLag.PumpMotorEnclosure = motorEnclosure

        mPBsystem.pbInfo.ProjectInformation.ProjectName = txtProjectName.Text
        mPBsystem.pbInfo.ProjectInformation.ProjectTag = txtProjectTag.Text
        mPBsystem.pbInfo.ProjectInformation.CustomerName = txtCustomerName.Text
        mPBsystem.pbInfo.PanelLocation = cbm_PanelLocation
        mPBsystem.pbInfo.HeaderCapLocation = "RR"
        mPBsystem.pbInfo.SystemVoltage = cbm_Voltage
        ' The flow switch follows its checkbox only for a "KV" pump in package type 1; every other
        ' case gets no flow switch.
        If cbm_PumpModelValue = "KV" And mPBsystem.pbInfo.PackageType = 1 Then
            mPBsystem.pbInfo.HasFlowSwitch = chkFlowSwitch.Checked
        Else
            mPBsystem.pbInfo.HasFlowSwitch = False
        End If

        'Set BRAMELIX object's InitializeBoosterSystem method.
        mPBsystem.InitializeBoosterSystem()

        'Check here if we have a valid option selected
        If mPBsystem.pbInfo.PumpLead.PumpSeries <> "CF" And mPBsystem.pbInfo.PumpLag.PumpSeries <> "CF" And mPBsystem.pbInfo.SystemDischargePresure < 175 Then

            'At this point we know the submittal option has been selected and is good to go.
            ValidSelection = True

            'Generate first submittal drawing, i.e. Assembly.
            mPBsystem.GenerateSuctionHeaderDrawing(objPAD10, CType(intGraphicsType, Globals.GraphicsOutputType), True)
            ' All three drawings use the same ProjectID, which Page_PreRender embeds in the link
            ' file names for these drawings.
            mPBsystem.GenerateDischargeHeaderDrawing(objPAD10, CType(intGraphicsType, Globals.GraphicsOutputType), True)
            mPBsystem.GenerateBaseAssemblyDrawing(objPAD10, CType(intGraphicsType, Globals.GraphicsOutputType), True)


        Else
            'Selected option make no sense in industry!
            ValidSelection = False
        End If


        objPAD10 = Nothing
        mPBsystem = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Runs after the change and click handlers of this request, so it sees the values they stored.
    ''' It rebuilds a BRAMELIX object from ViewState and the current dropdown values, validates it
    ''' to set the buttons and discharge label, refills the dropdowns and pump labels, and adds
    ''' preview links only for drawings generated for a still-valid selection.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim sExe As String
        Dim iPackageType As Integer
        Dim expSuctionHeader As LinkButton
        Dim expDischargeHeader As LinkButton
        Dim expBaseAssembly As LinkButton
        Dim lblNotAvailable As Control
        Dim strMarkup As String
        Dim objPAD10 As MAXPAD10
        Dim simgCreateSubmittal As Button
        Dim iImageCtrl As Button
        Dim motorEnclosure As String
        Dim utilities As New MAXutilities
        Dim mPBSystem As BRAMELIX
        Dim appRectangle As Rectangle

        iPackageType = optPackageType.SelectedIndex + 1
        motorEnclosure = optMotorEnclosure.SelectedValue

        objPAD10 = New MAXPAD10

        mPBsystem = New BRAMELIX
        ' Popup size for the image viewer; the larger landscape rectangle below is used only for
        ' the PDF branch.
        appRectangle = New Rectangle
        appRectangle.Width = 720
        appRectangle.Height = 540

        Dim LandScapeRectangle As New Rectangle
        LandScapeRectangle.Width = 1000 '965 PixelWidth for US Legal paper landscape is 1261
        LandScapeRectangle.Height = 650 '600 PixelHeight for US Letter paper landscape is 991

        mPBsystem.ProjectID = ProjectID
        mPBsystem.pbInfo.PackageType = iPackageType
        ' Seeded from stored values first; the dropdown reads below overwrite them when a value is
        ' selected.
        mPBsystem.pbInfo.SystemRatedFlow = IIf(cbm_FlowValue = String.Empty, 0, cbm_FlowValue)
        mPBsystem.pbInfo.SystemRatedPresure = IIf(cbm_PressureValue = String.Empty, 0, cbm_PressureValue)
        If chkEqualSplit.Checked = True Then
            mPBsystem.pbInfo.PumpSplit = "33-33-33"
        Else
            mPBsystem.pbInfo.PumpSplit = "20-40-40"
        End If

        mPBsystem.pbInfo.PumpLead.PumpType = cbm_PumpModelValue
        mPBsystem.pbInfo.PumpLead.PumpMotorEnclosure = motorEnclosure

        mPBsystem.pbInfo.PumpLag.PumpType = cbm_PumpModelValue
        mPBsystem.pbInfo.PumpLag.PumpMotorEnclosure = motorEnclosure
        mPBsystem.pbInfo.PanelLocation = cbm_PanelLocation
        mPBsystem.pbInfo.HeaderCapLocation = "RR"
        mPBsystem.pbInfo.SystemVoltage = cbm_Voltage

        'The following allows our Pump's Numerical values to be selected from the ddl
        'But the ddls hold only the Letter value of the Pump model type.
        'Example: 1531-2H-2---> 1531, OR 80-1500---> 80
        'Where 1531 Close couples or CC pump 1531-2X-X
        'Where 80 Frame mounted pump 80-1500
        Dim strModel As String
        ' The model number is everything before the first space, so each item value must contain a
        ' space after it. For example "1531 ..." maps to "CI", "80 ..." to "KV", and any other
        ' number is used as the pump type as it stands.
        If lspPumpModel.SelectedValue <> "" Then
            strModel = Mid(lspPumpModel.SelectedValue, 1, lspPumpModel.SelectedValue.IndexOf(" "))
            Select Case strModel
                Case "1531"
                    mPBsystem.pbInfo.PumpLead.PumpType = "CI"
                Case "80"
                    mPBsystem.pbInfo.PumpLead.PumpType = "KV"
                Case Else
                    'Default case: Will init the Booster Object with the selected index's Text 
                    mPBsystem.pbInfo.PumpLead.PumpType = Mid(lspPumpModel.SelectedValue, 1, lspPumpModel.SelectedValue.IndexOf(" "))
            End Select
            mPBsystem.pbInfo.PumpLag.PumpType = mPBsystem.pbInfo.PumpLead.PumpType 'Init lag pump to lead pumps pumptype
            cbm_PumpModelValue = mPBsystem.pbInfo.PumpLead.PumpType 'To be passed for subsequent postback event to pick up newly selected pump model.

            ' Both branches hide the pump options label and the flow switch checkbox; they differ
            ' only in whether HasFlowSwitch follows the checkbox.
            If cbm_PumpModelValue = "KV" And mPBsystem.pbInfo.PackageType = 1 Then
                lblPumpOptions.Visible = False
                chkFlowSwitch.Visible = False
                mPBsystem.pbInfo.HasFlowSwitch = chkFlowSwitch.Checked
            Else
                lblPumpOptions.Visible = False
                chkFlowSwitch.Visible = False
                mPBsystem.pbInfo.HasFlowSwitch = False
            End If
        End If


        'Equal split only shown if multiple pumps 
        If mPBsystem.pbInfo.PackageType > 1 Then
            chkEqualSplit.Visible = True


        Else
            chkEqualSplit.Visible = False
            chkEqualSplit.Checked = False

        End If


        '----- Set the pump data

        'Parse out the letter value from the selectedvalued a little trickier 
        'Example 30-10 Will parse the 30 from the selectedvlaues text.
        If lstSystemFlow.SelectedValue <> "" Then
            ' Takes the number before the first space, so a value such as "120 X" gives 120. It is
            ' stored back as plain digits, which the IIf readers above expect.
            mPBsystem.pbInfo.SystemRatedFlow = CInt(Mid(lstSystemFlow.SelectedValue, 1, lstSystemFlow.SelectedValue.IndexOf(" ")))
            cbm_FlowValue = mPBsystem.pbInfo.SystemRatedFlow.ToString ' To be posted back to the page on subsequent postback events
        End If
        If lstSystemPressure.SelectedValue <> "" Then
            mPBsystem.pbInfo.SystemRatedPresure = CInt(Mid(lstSystemPressure.SelectedValue, 1, lstSystemPressure.SelectedValue.IndexOf(" ")))
            cbm_PressureValue = mPBsystem.pbInfo.SystemRatedPresure.ToString
        End If
        'preserving the suction pressure, insert into property bag
        If IsNumeric(txtSuctionPressure.Text) Then
            mPBsystem.pbInfo.SystemSuctionPresure = CType(txtSuctionPressure.Text, Integer)
            SuctionPressureValue = txtSuctionPressure.Text
        End If

        ' Both flow and pressure must be non-zero before the system is initialized; otherwise both
        ' buttons stay disabled and the discharge label is not changed.
        If mPBsystem.pbInfo.SystemRatedFlow <> 0 And mPBsystem.pbInfo.SystemRatedPresure <> 0 Then
            mPBsystem.InitializeBoosterSystem()

            ' Same rule as the Insert methods. When it passes, the label shows the computed
            ' pressure, for example "150 PSI", in black.
            If mPBsystem.pbInfo.PumpLead.PumpSeries <> "CF" And mPBsystem.pbInfo.PumpLag.PumpSeries <> "CF" And mPBsystem.pbInfo.SystemDischargePresure < 175 Then
                CreateSubmittal.Enabled = True
                'If this Project already has an ProjectID then we can allow the generation of Shop Drawings!
                If ProjectID <> "" Then
                    CreateShopDrawings.Enabled = True
                Else
                    CreateShopDrawings.Enabled = False
                End If
                lblDischargePressure.Text = mPBsystem.pbInfo.SystemDischargePresure.ToString & " PSI"
                lblDischargePressure.ForeColor = System.Drawing.Color.Black
            Else
                CreateSubmittal.Enabled = False
                CreateShopDrawings.Enabled = False
                ' The red message appears only above 175; a "CF" series at a lower pressure leaves
                ' the label showing its previous text.
                If mPBsystem.pbInfo.SystemDischargePresure > 175 Then
                    lblDischargePressure.Text = "Discharge Pressure Exceeds " & 175 & " PSI"
                    lblDischargePressure.ForeColor = System.Drawing.Color.Red
                End If
            End If
        Else
            CreateSubmittal.Enabled = False
            CreateShopDrawings.Enabled = False
        End If
        ' These come after the selected values were read above, so this request's choices are
        ' already in pbInfo when the lists and labels are rebuilt from it.
        utilities.Set_cmbPumpModel(Me.lspPumpModel, mPBsystem)
        utilities.Set_cmbFlow(Me.lstSystemFlow, mPBsystem)
        utilities.Set_cmbPressure(Me.lstSystemPressure, mPBsystem)
        utilities.Set_cmbPanelMount(Me.lstPanelMount, mPBsystem)
        utilities.Set_cmbHeaderCapLocation(Me.lstHeaderCapLocation, mPBsystem)
        utilities.Set_cmbVoltage(Me.lstVoltage, mPBsystem)
        SetLabelText(mPBsystem)

        If ValidSelection = True Then
            mPBsystem.InitializeBoosterSystem()
        End If

        ' The application's base directory decides which host the preview links point to.
        sExe = System.AppDomain.CurrentDomain.BaseDirectory
        Dim strHostName As String
        ' InStr returns a position, so any match counts as true, and the match ignores case. A site
        ' under wwwroot (the local one, as in ConnectionStringSQL) links to itself; any other base
        ' directory links to the public host.
        If InStr(sExe, "wwwroot", CompareMethod.Text) Then
            strHostName = Request.Url.GetLeftPart(UriPartial.Authority) & Request.ApplicationPath
        Else
            strHostName = "http://www.pumpshop.example:8085"
        End If

        'The following code give a link to preview the assembly drawing generated.
        'Create Text link to the Preview Image
        Dim expImageLink As New LinkButton
        expImageLink.Text = "Preview Submittal Drawing..."
        expImageLink.CssClass = "JRmdN"

        ' intGraphicsType always returns ImageGIF, so only the GIF branches run.
        Select Case intGraphicsType
            Case Globals.GraphicsOutputType.ImageEMF
                expImageLink.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalPreview_" & mPBsystem.ProjectID & "_.emf'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
            Case Globals.GraphicsOutputType.ImageGIF
                ' The link opens the viewer through the client-side openWindow function; with
                ' ProjectID 1234 the image name is SubmittalPreview_1234_.gif, shown in a 720 by
                ' 540 window.
                expImageLink.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalPreview_" & mPBsystem.ProjectID & "_.gif'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')") 'Had to add ProjectID this way image name is unique for every CART.line item
            Case Globals.GraphicsOutputType.ImagePNG
                expImageLink.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalPreview_" & mPBsystem.ProjectID & "_.png'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
            Case Globals.GraphicsOutputType.PDF  'Creates links to the picture URL
                expImageLink.Attributes.Add("onclick", "openWindow('" & strHostName & "/imgpreview/SubmittalPreview_" & mPBsystem.ProjectID & "_.pdf'," & LandScapeRectangle.Width & "," & LandScapeRectangle.Height & ",'Preview')")
        End Select

        'The following code gives a hint to the poor unsuspecting affected user!
        strMarkup = "<br><br><br>" & _
                    "<div class='JRsmN'><font color='#ff0066'>" & _
                    "Note: Before viewing the submittal drawing please close any previously opened submittal preview windows." & _
                    "</font></div>"
        lblNotAvailable = New LiteralControl(strMarkup)

        'The following code creates the links only when SubmittalDrawingGenerated is true
        If ValidSelection = True And SubmittalDrawingGenerated = True Then
            expImageLink.ID = "btnPreviewImage"
            Dim tmpPlaceHolder As New PlaceHolder
            tmpPlaceHolder = CType(FindControl("imgPlaceHolder"), PlaceHolder)
            tmpPlaceHolder.Controls.Clear()
            tmpPlaceHolder.Controls.Add(expImageLink)
        Else
            expImageLink.ID = "btnNotAvailablePreviewImage"
        End If

        simgCreateSubmittal = CType(FindControl("CreateSubmittal"), Button)
        ' The client-side handler shows the wait box as soon as the button is clicked, before the
        ' postback that generates the drawing.
        simgCreateSubmittal.Attributes.Add("onclick", "ShowObject('WaitBox')")

        ' The three shop drawing links follow the same file naming pattern as the submittal
        ' preview, with a separate prefix for each drawing.
        expSuctionHeader = New LinkButton
        expDischargeHeader = New LinkButton
        expBaseAssembly = New LinkButton

        expSuctionHeader.Text = "Suction Header Drawing..."
        expDischargeHeader.Text = "Discharge Header Drawing..."
        expBaseAssembly.Text = "Base Assembly Drawing..."

        expSuctionHeader.CssClass = "JRmdN"
        expDischargeHeader.CssClass = "JRmdN"
        expBaseAssembly.CssClass = "JRmdN"

        Select Case intGraphicsType
            Case Globals.GraphicsOutputType.ImageEMF
                expSuctionHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalSuctionHeader_" & mPBsystem.ProjectID & "_.emf'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
                expDischargeHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalDischargeHeader_" & mPBsystem.ProjectID & "_.emf'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
                expBaseAssembly.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalBaseAssembly_" & mPBsystem.ProjectID & "_.emf'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
            Case Globals.GraphicsOutputType.ImageGIF
                expSuctionHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalSuctionHeader_" & mPBsystem.ProjectID & "_.gif'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
                expDischargeHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalDischargeHeader_" & mPBsystem.ProjectID & "_.gif'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
                expBaseAssembly.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalBaseAssembly_" & mPBsystem.ProjectID & "_.gif'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
            Case Globals.GraphicsOutputType.ImagePNG
                expSuctionHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalSuctionHeader_" & mPBsystem.ProjectID & "_.png'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
                expDischargeHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalDischargeHeader_" & mPBsystem.ProjectID & "_.png'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
                expBaseAssembly.Attributes.Add("onclick", "openWindow('" & strHostName & "/Pages/ImageViewerSM.aspx?ImageName=SubmittalBaseAssembly_" & mPBsystem.ProjectID & "_.png'," & appRectangle.Width & "," & appRectangle.Height & ",'Preview')")
            Case Globals.GraphicsOutputType.PDF
                expSuctionHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/imgpreview/SubmittalSuctionHeader_" & mPBsystem.ProjectID & "_.pdf'," & LandScapeRectangle.Width & "," & LandScapeRectangle.Height & ",'Preview')")
                expDischargeHeader.Attributes.Add("onclick", "openWindow('" & strHostName & "/imgpreview/SubmittalDischargeHeader_" & mPBsystem.ProjectID & "_.pdf'," & LandScapeRectangle.Width & "," & LandScapeRectangle.Height & ",'Preview')")
                expBaseAssembly.Attributes.Add("onclick", "openWindow('" & strHostName & "/imgpreview/SubmittalBaseAssembly_" & mPBsystem.ProjectID & "_.pdf'," & LandScapeRectangle.Width & "," & LandScapeRectangle.Height & ",'Preview')")

        End Select


        If ValidSelection = True And ShopDrawingsGenerated = True Then
            expSuctionHeader.ID = "btnShopSuctionHeaderPreviewImage"
            expDischargeHeader.ID = "btnShopDischargeHeaderPreviewImage"
            expBaseAssembly.ID = "btnShopBaseAssemblyPreviewImage"

            Dim tmpShopDrawingsPlaceHolder As New PlaceHolder
            tmpShopDrawingsPlaceHolder = CType(FindControl("ShopDrawingsPlaceHolder"), PlaceHolder)
            tmpShopDrawingsPlaceHolder.Controls.Clear()

            ' Package type 1 shows only the base assembly link; types 2 and 3 add the suction and
            ' discharge header links, separated by line breaks.
            If mPBsystem.pbInfo.PackageType <> 1 Then
                tmpShopDrawingsPlaceHolder.Controls.Add(expSuctionHeader)
                tmpShopDrawingsPlaceHolder.Controls.Add(New LiteralControl("<br><br>"))
                tmpShopDrawingsPlaceHolder.Controls.Add(expDischargeHeader)
                tmpShopDrawingsPlaceHolder.Controls.Add(New LiteralControl("<br><br>"))

            End If
            tmpShopDrawingsPlaceHolder.Controls.Add(expBaseAssembly)

        Else
            expImageLink.ID = "btnNotAvailablePreviewImage"
        End If


        'This is the code snippet that opens the wait box as soon as user click
        'the Create Shop Drawings button, this is really essential as this creates
        'the important waiting status till the preview image is loaded!
        iImageCtrl = CType(FindControl("CreateShopDrawings"), Button)
        iImageCtrl.Attributes.Add("onclick", "ShowObject('WaitBox2')")

        If GenerateSubmittal = True Then
            'For AutoGeneratedTag this is disabled now
        End If

        objPAD10 = Nothing
        mPBsystem = Nothing
        utilities = Nothing
    End Sub

#Region " Label text for package type 1,2,3 "
    ''' <summary>
    ''' Fills all three pump labels from the lead, lag and second lag pump data, then shows one, two
    ''' or three of them by package type; any value other than 2 or 3 leaves only the first pump
    ''' visible.
    ''' </summary>
    Private Sub SetLabelText(ByRef mPBSystem As BRAMELIX)
        lblP1Series.Text = CType(GetPumpLabel(mPBSystem.pbInfo, mPBSystem.pbInfo.PumpLead), String)
        lblP2Series.Text = CType(GetPumpLabel(mPBSystem.pbInfo, mPBSystem.pbInfo.PumpLag), String)
        lblP3Series.Text = CType(GetPumpLabel(mPBSystem.pbInfo, mPBSystem.pbInfo.PumpLag2), String)

        lblP1Desc.Visible = True
        lblP1Series.Visible = True
        lblP2Series.Visible = False
        lblP2Desc.Visible = False
        lblP3Series.Visible = False
        lblP3Desc.Visible = False

        Select Case mPBSystem.pbInfo.PackageType
            Case 2
                lblP2Series.Visible = True
                lblP2Desc.Visible = True
            Case 3
                lblP2Series.Visible = True
                lblP2Desc.Visible = True
                lblP3Series.Visible = True
                lblP3Desc.Visible = True
        End Select

    End Sub

    ''' <summary>
    ''' Builds the text for one pump label. A "CF" series gives "Consult Factory" and an empty
    ''' series an empty line. Otherwise the line reads series, flow, motor HP and RPM, for example
    ''' "X, 100 GPM, 5 HP, 3500 RPM".
    ''' </summary>
    Private Function GetPumpLabel(ByRef mPBinfo As BRAMELIX.PressureBoosterSystemInfo, ByRef mPumpData As BRAMELIX.TacoPumpData) As Object
        Dim strLine As String
        Dim iFlow As Integer

        If mPumpData.PumpSeries = "CF" Then
            strLine = "Consult Factory"
        ElseIf mPumpData.PumpSeries = "" Then
            strLine = ""
        Else
            ' With an equal split in a multi-pump package, each pump's flow is the system flow
            ' divided by the pump count rather than the pump's own PumpFlow.
            If mPBinfo.PumpSplit = "33-33-33" And mPBinfo.PackageType > 1 Then
                ' The division gives a Double that CType rounds to the nearest integer: 300 GPM
                ' over 3 pumps gives 100, and 250 over 3 gives 83.
                iFlow = CType(mPBinfo.SystemRatedFlow / mPBinfo.PackageType, Integer)
                strLine = mPumpData.PumpSeries & ", " & iFlow & " GPM, " & mPumpData.PumpMotorHP & " HP, " & mPumpData.PumpMotorRPM & " RPM"
            Else
                strLine = mPumpData.PumpSeries & ", " & mPumpData.PumpFlow & " GPM, " & mPumpData.PumpMotorHP & " HP, " & mPumpData.PumpMotorRPM & " RPM"
            End If
        End If

        Return strLine

    End Function
#End Region

#Region "pumps"


    ''' <summary>
    ''' An empty collection bound to both grids clears the shown BOM and pricing. Resetting
    ''' ValidSelection also clears both drawing flags, so Page_PreRender removes the old preview
    ''' links while it reads the new pump model.
    ''' </summary>
    Private Sub lspPumpModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lspPumpModel.SelectedIndexChanged
        'Flush out and empty the BOM, pricing and drawing 
        'When user changes the selection of pump then flush out the BOM and pricing
        Dim pricing As New clsPricingDetailCollection
        grdPricing.DataSource = pricing
        grdPricing.DataBind()
        grdBOM.DataSource = pricing
        grdBOM.DataBind()

        ValidSelection = False


    End Sub

#End Region

    Private Sub CreateSubmittal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateSubmittal.Click
        InsertAssemblies()
        ' InsertAssemblies has already set ValidSelection; the preview link needs both that and
        ' this flag.
        GenerateSubmittal = True
        SubmittalDrawingGenerated = True
    End Sub


    ''' <summary>
    ''' The flow choice and its list are cleared, so Page_PreRender reads a 0 rated flow, disables
    ''' both buttons, and Set_cmbFlow refills the list for the new package type.
    ''' </summary>
    Private Sub optPackageType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPackageType.SelectedIndexChanged
        'Flush out and empty the BOM, pricing and drawing
        'When user changes the selection of pump then flush out the BOM and pricing
        cbm_FlowValue = ""
        lstSystemFlow.SelectedValue = ""
        lstSystemFlow.Items.Clear()

        Dim pricing As New clsPricingDetailCollection
        grdPricing.DataSource = pricing
        grdPricing.DataBind()
        grdBOM.DataSource = pricing
        grdBOM.DataBind()

        ValidSelection = False



    End Sub

    Private Sub lstPanelMount_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPanelMount.SelectedIndexChanged
        ' This is the only place the panel location changes; every BRAMELIX build reads it from
        ' the stored property.
        cbm_PanelLocation = CType(Me.lstPanelMount.SelectedValue, String)
        ValidSelection = False
    End Sub

    Private Sub lstVoltage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVoltage.SelectedIndexChanged
        'Voltage needs to be set before the class sets all the rest
        'Setting BOM to be recalculated please!

        cbm_Voltage = Me.lstVoltage.SelectedValue.Substring(0, 3)
        ValidSelection = False

    End Sub

    ''' <summary>
    ''' Same reset as the other change handlers: empty grids and a False ValidSelection, which also
    ''' hides the drawing links.
    ''' </summary>
    Private Sub lstSystemFlow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystemFlow.SelectedIndexChanged
        'Flush out and empty the BOM, pricing and drawing since we are dynamically generating the BOM and
        'The user may select a BMS project and then select 175psi for a 3 pack, but actually makes no sense, esp since
        'the option is a 690 volt BMS package which maxes out at 125 psi.
        'requirement is to clear out all current BOM which is say 690 volt 175 psi to prevent orders which don't make sense.
        'More info in CR151
        Dim pricing As New clsPricingDetailCollection
        grdPricing.DataSource = pricing
        grdPricing.DataBind()
        grdBOM.DataSource = pricing
        grdBOM.DataBind()
        ValidSelection = False
    End Sub


    ''' <summary>
    ''' Pressure changes reset the grids and the selection the same way flow changes do.
    ''' </summary>
    Private Sub lstSystemPressure_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystemPressure.SelectedIndexChanged
        'To execute some code when values change.
        'Flush out and empty the BOM, pricing and drawing since we are dynamically generating the BOM and
        'The user may select a BMS project and then select 175psi for a 3 pack, but actually makes no sense, esp since
        'the option is a 690 volt BMS package which maxes out at 125 psi.
        'requirement is to clear out all current BOM which is say 690 volt 175 psi to prevent orders which don't make sense.
        'More info in CR151
        Dim pricing As New clsPricingDetailCollection
        grdPricing.DataSource = pricing
        grdPricing.DataBind()
        grdBOM.DataSource = pricing
        grdBOM.DataBind()
        ValidSelection = False
    End Sub

    ''' <summary>
    ''' Queries tblPricing twice by IDNumber prefix for the given package type: once for the
    ''' optional controller rows and once for the standard ones. The standard descriptions are
    ''' joined into one string for the standard options control, and each optional row becomes a
    ''' numbered label and a checkbox whose ID is the row's IDNumber, which InsertAssemblies later
    ''' collects.
    ''' </summary>
    Private Sub SetControllerOptions(ByVal mPackageType As Integer)
        Dim sDescription As String
        Dim tmpValue As String
        Dim tmpID As String
        Dim i As Integer
        Dim objUtil As New MAXutilities
        Dim countOptions As Integer
        Dim ctlOptions As PlaceHolder

        Dim originaldataset As New DataSet("tmpDataSet")
        Dim stdoptions As New DataSet("tmpDataSetStdOpt")
        Dim origintable As New DataTable("tmpDataTable")
        Dim stdoptBOMtable As New DataTable("tmpDataTableStdOpt")
        ctlOptions = CType(Me.FindControl("ControllerOptionsPlaceHolder"), PlaceHolder)

        Dim strSqlexcludedoptions As String
        Dim countexcludedoptions As Integer

        Dim stdAsString As String
        Dim strSqlstd As String

        Select Case mPackageType
            Case 1

                strSqlexcludedoptions = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPT_SB3%'"
                strSqlstd = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPTSTD_SB3%'"


            Case 2
                strSqlexcludedoptions = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPT_DB3%'"
                strSqlstd = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPTSTD_DB3%'"
            Case 3
                strSqlexcludedoptions = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPT_TB3%'"
                strSqlstd = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPTSTD_TB3%'"

        End Select


        originaldataset = objUtil.GetDataSet(strSqlexcludedoptions)

        origintable = originaldataset.Tables(0)

        stdoptions = objUtil.GetDataSet(strSqlstd)

        stdoptBOMtable = stdoptions.Tables(0)

        'Now we have the CtrlOptDoc dataset and the BOMDoc dataset
        '---------------------------------------
        For i = 0 To stdoptBOMtable.Rows.Count - 1
            ' The string starts as Nothing and grows to "A;B;"; the Remove below drops the final
            ' separator to give "A;B".
            stdAsString += stdoptBOMtable.Rows(i)("Description") & ";"
        Next

        countexcludedoptions = origintable.Rows.Count
        ' When there are no optional rows, nothing is added to the placeholder and the standard
        ' options text is not assigned.
        If countexcludedoptions > 0 Then

            Dim labelmarkup As ImageButton
            Dim stardardlabel As Control

            labelmarkup = New ImageButton

            stardardlabel = New LiteralControl("Standard Features - ")

            labelmarkup.ImageUrl = "~/img/button_questionmark.png"
            labelmarkup.ID = "ControllerStandardOptionsToolTip"


            ctlControllerStandardOptions.StandardOptions = stdAsString.Remove(stdAsString.Length - 1, 1)
            labelmarkup.ImageAlign = ImageAlign.AbsMiddle
            ' Hovering the question mark image calls the client-side OpenMenu function to show the
            ' standard features.
            labelmarkup.Attributes.Add("onmouseover", "OpenMenu(this)")

            ctlOptions.Controls.Add(stardardlabel)
            ctlOptions.Controls.Add(labelmarkup)
            ctlOptions.Controls.Add(New LiteralControl("<br>"))
            ctlOptions.Controls.Add(New LiteralControl("<br>"))

            For i = 0 To countexcludedoptions - 1

                tmpValue = CType(objUtil.Validate((origintable.Rows(i)("IDNumber")), "Text"), String)

                'Doing some substring stuff to get the striing exactly how getLabrev function
                ' wants it..the functions receives a CART IDNumber choice string and based on the option number the
                'string parses its labrev values to include in the new BOM

                tmpID = tmpValue.Substring(tmpValue.LastIndexOf("_") + 4)
                sDescription = CType(objUtil.Validate((origintable.Rows(i)("Description")), "Text"), String)

                Dim tmplabel As New label

                tmplabel.ID = (tmpValue & "_Label")

                ' Pads one-digit option numbers with three spaces and larger ones with one, so
                ' that option 7 lines up with option 12.
                If CInt(tmpID) < 10 Then
                    tmplabel.Text = "Option " & tmpID & ":&nbsp;&nbsp;&nbsp;"
                Else
                    tmplabel.Text = "Option " & tmpID & ":&nbsp;"
                End If
                Dim tmpChk As New CheckBox
                ' Using the IDNumber as the ID keeps each checkbox's ID the same on every request,
                ' which lets its checked state be restored and gives InsertAssemblies the option
                ' ID.
                tmpChk.ID = tmpValue
                tmpChk.Text = sDescription
                ctlOptions.Controls.Add(tmplabel)
                ctlOptions.Controls.Add(tmpChk)
                ctlOptions.Controls.Add(New LiteralControl("<br>"))
            Next i
        End If

    End Sub

#Region " DataGrid events "
    Private Sub grdBOM_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdBOM.ItemDataBound
        ' Only data rows are numbered; header and footer rows are skipped. The numbering is
        ' 1-based, so the first item shows 1.
        If e.Item.ItemType = ListItemType.Item Or _
                e.Item.ItemType = ListItemType.AlternatingItem Then
            ' Add counter to the grid
            Dim lblItem As Label = CType(e.Item.FindControl("lblItem"), Label)
            If Not lblItem Is Nothing Then
                lblItem.Text = (e.Item.ItemIndex + 1).ToString
            End If
        End If
    End Sub

    Private Sub CreateShopDrawings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateShopDrawings.Click
        ' The flag is set after the generation call; InsertShopDrawings has already set
        ' ValidSelection, and both are needed before Page_PreRender shows the links.
        InsertShopDrawings()
        ShopDrawingsGenerated = True
    End Sub

    ''' <summary>
    ''' Toggling the equal split changes each pump's flow, so the grids are cleared and the
    ''' selection invalidated like the other changes.
    ''' </summary>
    Private Sub chkEqualSplit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEqualSplit.CheckedChanged
        'Flush out and empty the BOM, pricing and drawing
        'When user changes the selection of pump then flush out the BOM and pricing
        Dim pricing As New clsPricingDetailCollection
        grdPricing.DataSource = pricing
        grdPricing.DataBind()
        grdBOM.DataSource = pricing
        grdBOM.DataBind()
        ValidSelection = False
    End Sub

#End Region
End Class
