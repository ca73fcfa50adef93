Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class Page1
    Inherits System.Web.UI.UserControl

    ''' <summary>
    ''' Not kept in view state, so it is False again on the next request.
    ''' </summary>
    Public GenerateSubmittal As Boolean = False
    Public SQLDatabaseName As String = "REPsubmittal"

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

#Region " View State Variables "

    ''' <summary>
    ''' Fixed at 4. This one value picks the preview link format in Page_PreRender and is also
    ''' passed to every Generate...Drawing call.
    ''' </summary>
    Public ReadOnly Property intGraphicsType() As Integer
        Get
            intGraphicsType = Globals.GraphicsOutputType.PDF
        End Get
    End Property

    ''' <summary>
    ''' Until a value is stored, this falls back to Context.Items("PROJECT_ID") on each read without
    ''' saving it. InsertAssemblies requests a new ID only when this returns "".
    ''' </summary>
    Public Property ProjectID() As String
        Get
            If ViewState("ProjectID") Is Nothing Then
                ProjectID = Context.Items("PROJECT_ID")
            Else
                ProjectID = ViewState("ProjectID")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("ProjectID") = Value
        End Set
    End Property

    ''' <summary>
    ''' False unless stored. Only InsertAssemblies and InsertShopDrawings set it True, and every
    ''' selection handler resets it, with the generated flags. Page_PreRender shows previews only
    ''' while it is True.
    ''' </summary>
    Public Property ValidSelection() As Boolean
        Get
            If ViewState("ValidSelection") Is Nothing Then
                ValidSelection = False
            Else
                ValidSelection = ViewState("ValidSelection")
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

    Public Property SubmittalDrawingGenerated() As Boolean
        Get
            If ViewState("SubmittalDrawingGenerated") Is Nothing Then
                SubmittalDrawingGenerated = False
            Else
                SubmittalDrawingGenerated = ViewState("SubmittalDrawingGenerated")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("SubmittalDrawingGenerated") = Value
        End Set
    End Property

    Public Property ShopDrawingsGenerated() As Boolean
        Get
            If ViewState("ShopDrawingsGenerated") Is Nothing Then
                ShopDrawingsGenerated = False
            Else
                ShopDrawingsGenerated = ViewState("ShopDrawingsGenerated")
            End If
        End Get
        Set(ByVal Value As Boolean)
            ViewState("ShopDrawingsGenerated") = Value
        End Set
    End Property

    ''' <summary>
    ''' Package type 1–3, one more than optPackageType.SelectedIndex. It defaults to 2.
    ''' </summary>
    Public Property intSystemTypeValue() As Integer
        Get
            If ViewState("intSystemTypeValue") Is Nothing Then
                intSystemTypeValue = 2
            Else
                intSystemTypeValue = ViewState("intSystemTypeValue")
            End If
        End Get
        Set(ByVal Value As Integer)
            ViewState("intSystemTypeValue") = Value
        End Set
    End Property

    ''' <summary>
    ''' Page_PreRender overwrites this with the type parsed from lspPumpModel whenever that list has
    ''' a selection.
    ''' </summary>
    Public Property cbm_PumpModelValue() As String
        Get
            If ViewState("cbm_PumpModelValue") Is Nothing Then
                cbm_PumpModelValue = "CI"
            Else
                cbm_PumpModelValue = ViewState("cbm_PumpModelValue")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_PumpModelValue") = Value
        End Set
    End Property

    ''' <summary>
    ''' "" means no flow chosen. Callers turn it into 0, and a zero flow or pressure keeps both
    ''' create buttons disabled.
    ''' </summary>
    Public Property cbm_FlowValue() As String
        Get
            If ViewState("cbm_FlowValue") Is Nothing Then
                cbm_FlowValue = ""
            Else
                cbm_FlowValue = ViewState("cbm_FlowValue")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_FlowValue") = Value
        End Set
    End Property

    Public Property cbm_PressureValue() As String
        Get
            If ViewState("cbm_PressureValue") Is Nothing Then
                cbm_PressureValue = ""
            Else
                cbm_PressureValue = ViewState("cbm_PressureValue")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_PressureValue") = Value
        End Set
    End Property

    Public Property SuctionPressureValue() As String
        Get
            If ViewState("SuctionPressureValue") Is Nothing Then
                SuctionPressureValue = "0"
            Else
                SuctionPressureValue = ViewState("SuctionPressureValue")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("SuctionPressureValue") = Value
        End Set
    End Property

    Public Property MotorEnclosureValue() As String
        Get
            If ViewState("MotorEnclosureValue") Is Nothing Then
                MotorEnclosureValue = "ODP"
            Else
                MotorEnclosureValue = ViewState("MotorEnclosureValue")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("MotorEnclosureValue") = Value
        End Set
    End Property

    Public Property SV_FlowIndex() As Int16
        Get
            If ViewState("SV_FlowIndex") Is Nothing Then
                SV_FlowIndex = 0
            Else
                SV_FlowIndex = ViewState("SV_FlowIndex")
            End If
        End Get
        Set(ByVal Value As Int16)
            ViewState("SV_FlowIndex") = Value
        End Set
    End Property

    Public Property cbm_PanelLocation() As String
        Get
            If ViewState("cbm_PanelLocation") Is Nothing Then
                cbm_PanelLocation = "Left"
            Else
                cbm_PanelLocation = ViewState("cbm_PanelLocation")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_PanelLocation") = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the first three characters of the lstVoltage selection.
    ''' </summary>
    Public Property cbm_Voltage() As String
        Get
            If ViewState("cbm_Voltage") Is Nothing Then
                cbm_Voltage = "600"
            Else
                cbm_Voltage = ViewState("cbm_Voltage")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("cbm_Voltage") = Value
        End Set
    End Property

    ''' <summary>
    ''' Set from TotalPackagePrice after pricing and written after the "$" sign in Page_PreRender.
    ''' </summary>
    Public Property ListPrice() As String
        Get
            If ViewState("ListPrice") Is Nothing Then
                ListPrice = "0"
            Else
                ListPrice = ViewState("ListPrice")
            End If
        End Get
        Set(ByVal Value As String)
            ViewState("ListPrice") = Value
        End Set
    End Property

#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        'When this page is posted the first time determine which program version to display
        If Not Page.IsPostBack Then
            ' The query string is read only on the first request. Later postbacks use the
            ' view-state values.
            If Not Request.QueryString("intSystemTypeValue") Is Nothing Then
                Try
                    intSystemTypeValue = CInt(Request.QueryString("intSystemTypeValue"))
                    ' Package types are 1-based and list indexes 0-based. A non-numeric value or
                    ' an out-of-range index throws here and is silently ignored by the Catch. An
                    ' out-of-range number is still stored in intSystemTypeValue.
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

        ' Runs on every request, postbacks included, because the controller option checkboxes are
        ' created in code and must exist again before the click handlers run. Otherwise
        ' InsertAssemblies would find none of them checked. On a postback, SelectedIndex already
        ' holds the posted package type, so the new type's options appear on the same request that
        ' changes it.
        Call SetControllerOptions(optPackageType.SelectedIndex + 1)


    End Sub

    ''' <summary>
    ''' Builds a BRAMELIX from the page state, then generates the submittal drawing. It also prices
    ''' the package, binds the pricing and BOM grids, and saves the properties cookie. It is called
    ''' only from CreateSubmittal_Click.
    ''' </summary>
    Private Sub InsertAssemblies()

        Dim k As Integer
        Dim strProjectID As String
        Dim lngProjectID As Long
        Dim intPackageType As Integer
        Dim MotorEnclosure As String
        Dim objMAXSubmittalUtil As MAXutilities
        Dim objPADrawing As MAXPAD10
        Dim objPBSystem As BRAMELIX
        Dim SelectedOptionIDs As String
        Dim SelectedOptions As String
        Dim chkbox As System.Web.UI.WebControls.CheckBox
        Dim placeholder1 As System.Web.UI.WebControls.PlaceHolder
        Dim controlType As Type
        Dim x As Control
        Dim intControlCount As Integer

        'Get the Package Selection
        intPackageType = Me.optPackageType.SelectedIndex + 1
        MotorEnclosure = Me.optMotorEnclosure.SelectedValue

        'Get all controls in the controllers option placeholder control
        placeholder1 = CType(Me.FindControl("ControllerOptionsPlaceHolder"), System.Web.UI.WebControls.PlaceHolder)
        intControlCount = placeholder1.Controls.Count

        ' Only controls whose type name is exactly "CheckBox" are read; the labels and line breaks
        ' are skipped.
        For k = 0 To intControlCount - 1

            'Get the next control in the placeholder
            x = placeholder1.Controls.Item(k)

            'Get the controls type
            controlType = x.GetType()

            'If the control is a checkbox then see if it is checked
            If controlType.Name = "CheckBox" Then
                ' SelectedOptions and SelectedOptionIDs start as Nothing. VB concatenation treats
                ' Nothing as "", so the first entry needs no special case.
                chkbox = CType(x, System.Web.UI.WebControls.CheckBox)

                If chkbox.Checked Then
                    'Get the label text and concatinate it into the controller options string
                    SelectedOptions = SelectedOptions & chkbox.Text & ";"

                    'Get the checkbox ID and concatinate it into the controller option ID string
                    SelectedOptionIDs = SelectedOptionIDs & chkbox.ID & ";"
                End If
            End If
        Next

        'Create an instance of MaxSubmittalUtil
        objMAXSubmittalUtil = New MAXutilities

        'Get the project ID if one does not already exist.
        If ProjectID = "" Then
            'Get a unique LongKeyValue to use as a project ID
            lngProjectID = objMAXSubmittalUtil.RequestProjectID(Page.Request.UserHostAddress)

            'Convert from Long to String
            strProjectID = lngProjectID.ToString()
            ProjectID = strProjectID
        Else
            strProjectID = ProjectID
        End If

        'Create an instance of MAXPAD10
        objPADrawing = New MAXPAD10

        'Create an instance of BrameLix
        objPBSystem = New BRAMELIX

        'Insert database information into object

        If Not SelectedOptionIDs Is Nothing Then
            ' Drops the trailing ";" from each list, so "A;B;" becomes "A;B". The two strings are
            ' appended together, so both are Nothing when no box is checked, and then neither
            ' property is set.
            objPBSystem.pbInfo.ControllerOptions = SelectedOptions.Substring(0, SelectedOptions.Length - 1)
            objPBSystem.pbInfo.ControllerOptionIDs = SelectedOptionIDs.Substring(0, SelectedOptionIDs.Length - 1)
        End If


        ' StandardOptions is filled by SetControllerOptions during Page_Load, before any click
        ' handler runs.
        objPBSystem.pbInfo.ControllerStandardOptions = CType(ctlControllerStandardOptions.StandardOptions, String)
        objPBSystem.ProjectID = strProjectID
        objPBSystem.pbInfo.PackageType = intPackageType
        ' An empty flow or pressure becomes 0. A non-numeric value throws InvalidCastException.
        objPBSystem.pbInfo.SystemRatedFlow = CInt(IIf(cbm_FlowValue = String.Empty, 0, cbm_FlowValue))
        objPBSystem.pbInfo.SystemRatedPresure = CInt(IIf(cbm_PressureValue = String.Empty, 0, cbm_PressureValue))
        ' An empty or non-numeric suction pressure becomes 0 too.
        objPBSystem.pbInfo.SystemSuctionPresure = CInt(IIf(IsNumeric(Me.txtSuctionPressure.Text), Me.txtSuctionPressure.Text, 0))
        ' The same split string is used in all three places that build a BRAMELIX, so sizing agrees
        ' between pricing, shop drawings and the page display.
        objPBSystem.pbInfo.PumpSplit = "20-40-40"
        objPBSystem.pbInfo.PumpLead.PumpType = cbm_PumpModelValue
        objPBSystem.pbInfo.PumpLead.PumpMotorEnclosure = MotorEnclosure
        ' CStr of a Boolean gives "True" or "False".
        objPBSystem.pbInfo.PumpLead.PumpMotorPremiumEfficiency = CStr(chkPremEff.Checked)
        objPBSystem.pbInfo.PumpLag.PumpType = cbm_PumpModelValue
        objPBSystem.pbInfo.PumpLag.PumpMotorEnclosure = MotorEnclosure
        objPBSystem.pbInfo.PumpLag.PumpMotorPremiumEfficiency = CStr(chkPremEff.Checked)
        objPBSystem.pbInfo.ProjectInformation.ProjectName = Me.txtProjectName.Text
        objPBSystem.pbInfo.ProjectInformation.ProjectTag = Me.txtProjectTag.Text
        objPBSystem.pbInfo.ProjectInformation.CustomerName = Me.txtCustomerName.Text
        objPBSystem.pbInfo.PanelLocation = cbm_PanelLocation
        ' Fixed at "RR". The lstHeaderCapLocation selection is not read when building the system.
        objPBSystem.pbInfo.HeaderCapLocation = "RR"
        objPBSystem.pbInfo.SystemVoltage = cbm_Voltage
        ' Here package type 1 always gets a flow switch. InsertShopDrawings and Page_PreRender
        ' take chkFlowSwitch only for pump model KV with package type 1.
        If objPBSystem.pbInfo.PackageType = 1 Then
            objPBSystem.pbInfo.HasFlowSwitch = True
        Else
            objPBSystem.pbInfo.HasFlowSwitch = False
        End If
        ' Must run after every pbInfo field is set. It fills in PumpSeries, which the "CF" test
        ' below and SetLabelText both read.
        objPBSystem.InitializeBoosterSystem()

        'Update the application properties and save the application properties to a cookie
        Dim objSessionProperties As New ApplicationProperties
        ' Saved after sizing, so the cookie carries the selected pumps as well as the inputs.
        objSessionProperties.UpdateProperties(objPBSystem, Context)
        objSessionProperties.SavePropertyCollectionCookie(Context)

        'Do not process flag for out of scope
        If objPBSystem.pbInfo.PumpLead.PumpSeries <> "CF" And objPBSystem.pbInfo.PumpLag.PumpSeries <> "CF" Then

            'Set selection variable to true
            ValidSelection = True

            ' Reached only when neither lead nor lag is "CF", the series SetLabelText shows as
            ' Consult Factory. The drawing uses the same intGraphicsType that Page_PreRender uses
            ' to build the preview link.
            objPBSystem.GeneratePressureBoosterSubmittal(objPADrawing, intGraphicsType, True)

            'Get pricing for the selected booster system
            objPBSystem.PricePackage()

            'Save total list price as a public property
            ListPrice = objPBSystem.pbInfo.TotalPackagePrice

            'Bind the pricing datagrid to the pricing DataSet
            grdPricing.DataSource = objPBSystem.pbInfo.PricingDetails
            grdPricing.DataBind()

            ' Rows are numbered 1, 2, 3… by grdBOM_ItemDataBound.
            grdBOM.DataSource = objPBSystem.BOMPartCollection.ParentBOM
            grdBOM.DataBind()

        Else
            'Set selection variable to false
            ValidSelection = False
        End If

        'Set objects to null and exit Sub
        objPADrawing = Nothing
        objPBSystem = Nothing
        objMAXSubmittalUtil = Nothing

    End Sub

    ''' <summary>
    ''' Same inputs as InsertAssemblies, without controller options or premium efficiency. ProjectID
    ''' is used as it stands and is never requested here.
    ''' </summary>
    Private Sub InsertShopDrawings()

        Dim intPackageType As Integer
        Dim MotorEnclosure As String
        Dim objPADrawing As MAXPAD10
        Dim objPBSystem As BRAMELIX
        Dim placeholder1 As System.Web.UI.WebControls.PlaceHolder

        'Get the Package Selection
        intPackageType = Me.optPackageType.SelectedIndex + 1
        MotorEnclosure = Me.optMotorEnclosure.SelectedValue

        'Get all controls in the controllers option placeholder control
        placeholder1 = CType(Me.FindControl("ControllerOptionsPlaceHolder"), System.Web.UI.WebControls.PlaceHolder)

        'Create an instance of MAXPAD10
        objPADrawing = New MAXPAD10

        'Create an instance of BrameLix
        objPBSystem = New BRAMELIX

        'Insert database information into object
        objPBSystem.ProjectID = ProjectID
        objPBSystem.pbInfo.PackageType = intPackageType
        objPBSystem.pbInfo.SystemRatedFlow = CInt(IIf(cbm_FlowValue = String.Empty, 0, cbm_FlowValue))
        objPBSystem.pbInfo.SystemRatedPresure = CInt(IIf(cbm_PressureValue = String.Empty, 0, cbm_PressureValue))
        objPBSystem.pbInfo.SystemSuctionPresure = CInt(IIf(IsNumeric(Me.txtSuctionPressure.Text), Me.txtSuctionPressure.Text, 0))
        objPBSystem.pbInfo.PumpSplit = "20-40-40"
        objPBSystem.pbInfo.PumpLead.PumpType = cbm_PumpModelValue
        objPBSystem.pbInfo.PumpLead.PumpMotorEnclosure = MotorEnclosure
        objPBSystem.pbInfo.PumpLag.PumpType = cbm_PumpModelValue
        objPBSystem.pbInfo.PumpLag.PumpMotorEnclosure = MotorEnclosure
        objPBSystem.pbInfo.ProjectInformation.ProjectName = Me.txtProjectName.Text
        objPBSystem.pbInfo.ProjectInformation.ProjectTag = Me.txtProjectTag.Text
        objPBSystem.pbInfo.ProjectInformation.CustomerName = Me.txtCustomerName.Text
        objPBSystem.pbInfo.PanelLocation = cbm_PanelLocation
        objPBSystem.pbInfo.HeaderCapLocation = "RR"
        objPBSystem.pbInfo.SystemVoltage = cbm_Voltage
        ' The flow switch follows the checkbox only for KV with package type 1; every other
        ' combination gets none.
        If cbm_PumpModelValue = "KV" And objPBSystem.pbInfo.PackageType = 1 Then
            objPBSystem.pbInfo.HasFlowSwitch = chkFlowSwitch.Checked
        Else
            objPBSystem.pbInfo.HasFlowSwitch = False
        End If
        objPBSystem.InitializeBoosterSystem()
        'Do not process flag for out of scope
        If objPBSystem.pbInfo.PumpLead.PumpSeries <> "CF" And objPBSystem.pbInfo.PumpLag.PumpSeries <> "CF" Then

            'Set selection variable to true
            ValidSelection = True

            'Generate drawings
            objPBSystem.GenerateSuctionHeaderDrawing(objPADrawing, intGraphicsType, True)
            ' Each drawing call gets the same intGraphicsType that Page_PreRender uses for the
            ' shop drawing links.
            objPBSystem.GenerateDischargeHeaderDrawing(objPADrawing, intGraphicsType, True)
            objPBSystem.GenerateBaseAssemblyDrawing(objPADrawing, intGraphicsType, True)


        Else
            'Set selection variable to false
            ValidSelection = False
        End If

        'Set objects to null and exit Sub
        objPADrawing = Nothing
        objPBSystem = Nothing

    End Sub

    ''' <summary>
    ''' Runs after the click and change handlers, so it sees the flags and values they set. It
    ''' rebuilds a BRAMELIX from view state and the current list selections, then sizes it and
    ''' refreshes the lists and labels. It also enables the create buttons and builds the preview
    ''' links.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim tmpHyperLink1 As LinkButton
        Dim tmpHyperLink2 As LinkButton
        Dim tmpHyperLink3 As LinkButton
        Dim tmpHyperLink4 As LinkButton
        Dim placeholder As System.Web.UI.WebControls.PlaceHolder
        Dim objPADrawing As MAXPAD10
        Dim btnCreateSubmittal As System.Web.UI.WebControls.Button
        Dim btnCreateShopDrawings As System.Web.UI.WebControls.Button
        Dim tmpMotorEnclosure As String
        Dim objMAXSubmittalUtil As MAXutilities
        Dim objPBSystem As BRAMELIX
        Dim intPackageType As Integer
        Dim Filelocation As String
        Dim defaultWindow As System.Drawing.Rectangle
        Dim trueWindow As System.Drawing.Rectangle
        Dim strHostDirectory As String

        'Get the Package Selection
        intPackageType = Me.optPackageType.SelectedIndex + 1
        objMAXSubmittalUtil = New MAXutilities
        tmpMotorEnclosure = Me.optMotorEnclosure.SelectedValue
        objPADrawing = New MAXPAD10
        objPBSystem = New BRAMELIX

        ' Window sizes passed to openWindow: 720 x 540 for the image viewer, 1000 x 650 for PDFs.
        trueWindow = New System.Drawing.Rectangle
        trueWindow.Width = 720
        trueWindow.Height = 540
        defaultWindow = New System.Drawing.Rectangle
        defaultWindow.Width = 1000
        defaultWindow.Height = 650

        'Insert database information into object
        objPBSystem.ProjectID = ProjectID
        objPBSystem.pbInfo.PackageType = intPackageType
        objPBSystem.pbInfo.SystemRatedFlow = CInt(IIf(cbm_FlowValue = String.Empty, 0, cbm_FlowValue))
        objPBSystem.pbInfo.SystemRatedPresure = CInt(IIf(cbm_PressureValue = String.Empty, 0, cbm_PressureValue))
        objPBSystem.pbInfo.PumpSplit = "20-40-40"
        objPBSystem.pbInfo.PumpLead.PumpType = cbm_PumpModelValue
        objPBSystem.pbInfo.PumpLead.PumpMotorEnclosure = tmpMotorEnclosure
        objPBSystem.pbInfo.PumpLag.PumpType = cbm_PumpModelValue
        objPBSystem.pbInfo.PumpLag.PumpMotorEnclosure = tmpMotorEnclosure
        objPBSystem.pbInfo.PanelLocation = cbm_PanelLocation
        objPBSystem.pbInfo.HeaderCapLocation = "RR"
        objPBSystem.pbInfo.SystemVoltage = cbm_Voltage


        'Insert database information into object
        'Check package selection
        If Not lspPumpModel.SelectedValue = "" Then
            ' The list's "1531 - ..." item is pump type CI and its "80 - ..." item KV, the codes
            ' Set_cmbPumpModel and the data sheet use.
            objPBSystem.pbInfo.PumpLead.PumpType = If(lspPumpModel.SelectedValue.StartsWith("1531 "), "CI", "KV")
            objPBSystem.pbInfo.PumpLag.PumpType = objPBSystem.pbInfo.PumpLead.PumpType
            ' Saved so that later requests start from the parsed type.
            cbm_PumpModelValue = objPBSystem.pbInfo.PumpLead.PumpType
            ' Both branches hide the pump options label and checkbox; only HasFlowSwitch depends
            ' on the KV and type 1 test.
            If cbm_PumpModelValue = "KV" And objPBSystem.pbInfo.PackageType = 1 Then
                lblPumpOptions.Visible = False
                chkFlowSwitch.Visible = False
                objPBSystem.pbInfo.HasFlowSwitch = chkFlowSwitch.Checked
            Else
                lblPumpOptions.Visible = False
                chkFlowSwitch.Visible = False
                objPBSystem.pbInfo.HasFlowSwitch = False
            End If
        End If

        'Check flow selection
        If Not lstSystemFlow.SelectedValue = "" Then
            ' Flow is the leading number before the first space, so "250 GPM" gives 250. The same
            ' rule applies to pressure below.
            objPBSystem.pbInfo.SystemRatedFlow = CInt(Mid(lstSystemFlow.SelectedValue, 1, lstSystemFlow.SelectedValue.IndexOf(" ")))
            cbm_FlowValue = CStr(objPBSystem.pbInfo.SystemRatedFlow)
        End If

        'Check pressure selection
        If Not lstSystemPressure.SelectedValue = "" Then
            objPBSystem.pbInfo.SystemRatedPresure = CInt(Mid(lstSystemPressure.SelectedValue, 1, lstSystemPressure.SelectedValue.IndexOf(" ")))
            cbm_PressureValue = CStr(objPBSystem.pbInfo.SystemRatedPresure)
        End If

        'Check suction pressure value
        If IsNumeric(Me.txtSuctionPressure.Text) Then
            ' When the box is empty or not a number, SystemSuctionPresure is not assigned here.
            objPBSystem.pbInfo.SystemSuctionPresure = CInt(Me.txtSuctionPressure.Text)
            SuctionPressureValue = Me.txtSuctionPressure.Text
        End If

        'Check for valid system
        If Not objPBSystem.pbInfo.SystemRatedFlow = 0 And Not objPBSystem.pbInfo.SystemRatedPresure = 0 Then

            'Initialize and size booster system
            objPBSystem.InitializeBoosterSystem()

            'Set the create submittal button to active if there is a valid pump selected
            If Not objPBSystem.pbInfo.PumpLead.PumpSeries = "CF" And Not objPBSystem.pbInfo.PumpLag.PumpSeries = "CF" Then
                ' Enabled only when flow and pressure are both nonzero and neither pump is "CF".
                Me.CreateSubmittal.Enabled = True
                Me.CreateShopDrawings.Enabled = True
            Else
                Me.CreateSubmittal.Enabled = False
                Me.CreateShopDrawings.Enabled = False
            End If
        Else
            'Set the create submittal button to inactive because the booster is not a valid selection
            Me.CreateSubmittal.Enabled = False
            Me.CreateShopDrawings.Enabled = False
        End If

        With objMAXSubmittalUtil

            'refresh combobox selection lists
            .Set_cmbPumpModel(Me.lspPumpModel, objPBSystem)
            ' The posted selections are read above, before these calls refresh the lists from the
            ' sized system.
            .Set_cmbFlow(Me.lstSystemFlow, objPBSystem)
            .Set_cmbPressure(Me.lstSystemPressure, objPBSystem)
            .Set_cmbPanelMount(Me.lstPanelMount, objPBSystem)
            .Set_cmbHeaderCapLocation(Me.lstHeaderCapLocation, objPBSystem)
            .Set_cmbVoltage(Me.lstVoltage, objPBSystem)

        End With

        ' Runs after sizing so PumpSeries is filled in. If flow or pressure is zero, sizing is
        ' skipped and the labels show whatever the unsized system holds.
        SetLabelText(objPBSystem)

        'Initialize and size booster system
        If ValidSelection = True Then objPBSystem.InitializeBoosterSystem()

        'Is this a test or active server
        Filelocation = System.AppDomain.CurrentDomain.BaseDirectory()

        ' InStr returns a position, and any nonzero position counts as True. The test is
        ' case-insensitive because of CompareMethod.Text. It decides the host base that every
        ' preview link below starts with: a site under wwwroot (the local one, as in
        ' ConnectionStringSQL) links to itself.
        If InStr(Filelocation, "wwwroot", CompareMethod.Text) Then
            strHostDirectory = Request.Url.GetLeftPart(UriPartial.Authority) & Request.ApplicationPath
        Else
            strHostDirectory = "http://www.brivemex.com"
        End If

        'Create hyperlink for Submittal Drawing
        tmpHyperLink1 = New LinkButton
        tmpHyperLink1.Text = "Preview Submittal Drawing..."
        tmpHyperLink1.CssClass = "JRmdN"

        'Get graphics type
        Select Case intGraphicsType
            Case Globals.GraphicsOutputType.ImageEMF
                ' Image names follow SubmittalPreview_{ProjectID}_ plus the extension, so
                ' ProjectID 1234 with GIF gives SubmittalPreview_1234_.gif. No link script is
                ' attached if intGraphicsType matches none of these cases.
                tmpHyperLink1.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalPreview_" & objPBSystem.ProjectID & "_" & ".emf'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")

            Case Globals.GraphicsOutputType.ImageGIF
                tmpHyperLink1.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalPreview_" & objPBSystem.ProjectID & "_" & ".gif'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")

            Case Globals.GraphicsOutputType.ImagePNG
                tmpHyperLink1.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalPreview_" & objPBSystem.ProjectID & "_" & ".png'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")

            Case Globals.GraphicsOutputType.PDF
                ' PDFs open straight from /imgpreview/ in the larger 1000 x 650 window instead of
                ' through the image viewer page.
                tmpHyperLink1.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/imgpreview/SubmittalPreview_" & objPBSystem.ProjectID & "_" & ".pdf'," & defaultWindow.Width & "," & defaultWindow.Height & ",'Preview')")

        End Select

        'Get the total list price and convert to a control
        Dim sCode1 As String = "<br><br><div class='JRmdN'>Total Package List Price:&nbsp;&nbsp;&nbsp;<font size='3' color='#440000'>$" & ListPrice & "</font></div>"
        ' The markup goes in as a literal control (ParseControl's result for markup without
        ' server controls, which Mono's page compiler fails to build) so it can sit in the
        ' placeholder after the link.
        Dim ctrl1 As Control = New LiteralControl(sCode1)

        'Get textblock for tool tip and convert to a control
        Dim sCode0 As String = "<br><br><br><div class='JRsmN'><font color='#ff0066'>Note: Before viewing the submittal drawing please close any previously opened submittal preview windows.</font></div>"
        Dim ctrl0 As Control = New LiteralControl(sCode0)

        'Check for a valid pump selection with a generated submittal drawing
        If ValidSelection = True And SubmittalDrawingGenerated Then
            ' The link and price are shown only when both ValidSelection and
            ' SubmittalDrawingGenerated are True.
            tmpHyperLink1.ID = "btnPreviewImage"

            'Get the place holder control from the page
            placeholder = New System.Web.UI.WebControls.PlaceHolder
            placeholder = CType(Me.FindControl("imgPlaceHolder"), System.Web.UI.WebControls.PlaceHolder)

            'Clear any preexisting controls that may already exist in the placeholder
            placeholder.Controls.Clear()

            'Add the hyperlink to the placeholder
            placeholder.Controls.Add(tmpHyperLink1)

            'Add the list price to the placeholder
            placeholder.Controls.Add(ctrl1)

        Else
            ' In this branch the link is never added to the page.
            tmpHyperLink1.ID = "btnNotAvailablePreviewImage"
        End If

        'Get the create submittal button and add the wait dialog control to its click event
        btnCreateSubmittal = CType(Me.FindControl("CreateSubmittal"), System.Web.UI.WebControls.Button)
        ' Calls ShowObject('WaitBox') in the browser when the button is pressed, before the
        ' postback.
        btnCreateSubmittal.Attributes.Add("onclick", "ShowObject('WaitBox')")

        'Create and set properties for the header drawing hyperlinks
        tmpHyperLink2 = New LinkButton
        tmpHyperLink3 = New LinkButton
        tmpHyperLink4 = New LinkButton

        tmpHyperLink2.Text = "Suction Header Drawing..."
        tmpHyperLink3.Text = "Discharge Header Drawing..."
        tmpHyperLink4.Text = "Base Assembly Drawing..."
        tmpHyperLink2.CssClass = "JRmdN"
        tmpHyperLink3.CssClass = "JRmdN"
        tmpHyperLink4.CssClass = "JRmdN"

        'Get graphics type
        Select Case intGraphicsType
            Case Globals.GraphicsOutputType.ImageEMF
                tmpHyperLink2.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalSuctionHeader_" & objPBSystem.ProjectID & "_" & ".emf'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")
                tmpHyperLink3.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalDischargeHeader_" & objPBSystem.ProjectID & "_" & ".emf'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")
                tmpHyperLink4.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalBaseAssembly_" & objPBSystem.ProjectID & "_" & ".emf'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")

            Case Globals.GraphicsOutputType.ImageGIF
                tmpHyperLink2.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalSuctionHeader_" & objPBSystem.ProjectID & "_" & ".gif'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")
                tmpHyperLink3.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalDischargeHeader_" & objPBSystem.ProjectID & "_" & ".gif'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")
                tmpHyperLink4.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalBaseAssembly_" & objPBSystem.ProjectID & "_" & ".gif'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")

            Case Globals.GraphicsOutputType.ImagePNG
                tmpHyperLink2.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalSuctionHeader_" & objPBSystem.ProjectID & "_" & ".png'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")
                tmpHyperLink3.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalDischargeHeader_" & objPBSystem.ProjectID & "_" & ".png'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")
                tmpHyperLink4.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/Pages/ImageViewerSM.aspx?ImageName=" & "SubmittalBaseAssembly_" & objPBSystem.ProjectID & "_" & ".png'," & trueWindow.Width & "," & trueWindow.Height & ",'Preview')")


            Case Globals.GraphicsOutputType.PDF
                tmpHyperLink2.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/imgpreview/SubmittalSuctionHeader_" & objPBSystem.ProjectID & "_" & ".pdf'," & defaultWindow.Width & "," & defaultWindow.Height & ",'Preview')")
                tmpHyperLink3.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/imgpreview/SubmittalDischargeHeader_" & objPBSystem.ProjectID & "_" & ".pdf'," & defaultWindow.Width & "," & defaultWindow.Height & ",'Preview')")
                tmpHyperLink4.Attributes.Add("onclick", "openWindow('" & strHostDirectory & "/imgpreview/SubmittalBaseAssembly_" & objPBSystem.ProjectID & "_" & ".pdf'," & defaultWindow.Width & "," & defaultWindow.Height & ",'Preview')")

        End Select


        'Check for a valid pump selection with generated shop drawings
        If ValidSelection = True And ShopDrawingsGenerated Then

            tmpHyperLink2.ID = "btnShopSuctionHeaderPreviewImage"
            tmpHyperLink3.ID = "btnShopDischargeHeaderPreviewImage"
            tmpHyperLink4.ID = "btnShopBaseAssemblyPreviewImage"


            'Get the place holder control from the page
            placeholder = New System.Web.UI.WebControls.PlaceHolder
            placeholder = CType(Me.FindControl("ShopDrawingsPlaceHolder"), System.Web.UI.WebControls.PlaceHolder)

            'Clear any preexisting controls that may already exist in the placeholder
            placeholder.Controls.Clear()

            'Only Add suction and discharge header drawings for packaged systems
            If objPBSystem.pbInfo.PackageType <> 1 Then
                'Add the buttons to the placeholder
                placeholder.Controls.Add(tmpHyperLink2)
                ' Package types other than 1 get suction and discharge header links. Type 1 gets
                ' only the base assembly link.
                placeholder.Controls.Add(New LiteralControl("<br><br>"))
                placeholder.Controls.Add(tmpHyperLink3)
                placeholder.Controls.Add(New LiteralControl("<br><br>"))
            End If


            'Add the base assembly drawing
            placeholder.Controls.Add(tmpHyperLink4)


        Else
            tmpHyperLink1.ID = "btnNotAvailablePreviewImage"
        End If

        'Get the create shop drawings button and add the wait dialog control to its click event
        btnCreateShopDrawings = CType(Me.FindControl("CreateShopDrawings"), System.Web.UI.WebControls.Button)
        ' Shop drawings use a separate wait box, WaitBox2.
        btnCreateShopDrawings.Attributes.Add("onclick", "ShowObject('WaitBox2')")

        'Set objects to null and exit Sub
        objPADrawing = Nothing
        objPBSystem = Nothing
        objMAXSubmittalUtil = Nothing
    End Sub

    ''' <summary>
    ''' Each pump label shows "Consult Factory" for "CF", blank for "", and otherwise text like
    ''' "&lt;series&gt;, 150 GPM, 10 HP, 3500 RPM".
    ''' </summary>
    Private Sub SetLabelText(ByRef mPBSystem As BRAMELIX)
        If mPBSystem.pbInfo.PumpLead.PumpSeries = "CF" Then
            Me.lblP1Series.Text = "Consult Factory"
        ElseIf mPBSystem.pbInfo.PumpLead.PumpSeries = "" Then
            Me.lblP1Series.Text = ""
        Else
            Me.lblP1Series.Text = mPBSystem.pbInfo.PumpLead.PumpSeries & ", " & mPBSystem.pbInfo.PumpLead.PumpFlow & " GPM, " & mPBSystem.pbInfo.PumpLead.PumpMotorHP & " HP, " & mPBSystem.pbInfo.PumpLead.PumpMotorRPM & " RPM"
        End If

        If mPBSystem.pbInfo.PumpLag.PumpSeries = "CF" Then
            Me.lblP2Series.Text = "Consult Factory"
        ElseIf mPBSystem.pbInfo.PumpLag.PumpSeries = "" Then
            Me.lblP2Series.Text = ""
        Else
            Me.lblP2Series.Text = mPBSystem.pbInfo.PumpLag.PumpSeries & ", " & mPBSystem.pbInfo.PumpLag.PumpFlow & " GPM, " & mPBSystem.pbInfo.PumpLag.PumpMotorHP & " HP, " & mPBSystem.pbInfo.PumpLag.PumpMotorRPM & " RPM"
        End If

        If mPBSystem.pbInfo.PumpLag2.PumpSeries = "CF" Then
            Me.lblP3Series.Text = "Consult Factory"
        ElseIf mPBSystem.pbInfo.PumpLag2.PumpSeries = "" Then
            Me.lblP3Series.Text = ""
        Else
            Me.lblP3Series.Text = mPBSystem.pbInfo.PumpLag2.PumpSeries & ", " & mPBSystem.pbInfo.PumpLag2.PumpFlow & " GPM, " & mPBSystem.pbInfo.PumpLag2.PumpMotorHP & " HP, " & mPBSystem.pbInfo.PumpLag2.PumpMotorRPM & " RPM"
        End If

        'Initialize visible flags
        Me.lblP1Desc.Visible = True
        ' Package type 1 shows one pump, 2 shows two and 3 shows three. Any other value shows only
        ' the first.
        Me.lblP1Series.Visible = True
        Me.lblP2Series.Visible = False
        Me.lblP2Desc.Visible = False
        Me.lblP3Series.Visible = False
        Me.lblP3Desc.Visible = False

        'Set back based on package
        Select Case mPBSystem.pbInfo.PackageType
            Case 2
                Me.lblP2Series.Visible = True
                Me.lblP2Desc.Visible = True

            Case 3
                Me.lblP2Series.Visible = True
                Me.lblP2Desc.Visible = True
                Me.lblP3Series.Visible = True
                Me.lblP3Desc.Visible = True

        End Select


    End Sub


    ''' <summary>
    ''' A new pump model empties both grids with an empty collection. It also clears ValidSelection,
    ''' which hides the previews until the submittal is created again.
    ''' </summary>
    Private Sub lspPumpModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lspPumpModel.SelectedIndexChanged
        Dim objPricing As New clsPricingDetailCollection

        'Clear Pricing Information
        grdPricing.DataSource = objPricing
        grdPricing.DataBind()

        grdBOM.DataSource = objPricing
        grdBOM.DataBind()

        'Set the selection flag to false
        ValidSelection = False

    End Sub


    Private Sub CreateSubmittal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateSubmittal.Click
        'Create a submittal
        Call InsertAssemblies()
        GenerateSubmittal = True
        ' Set even when the selection was "CF". The preview link still needs ValidSelection, which
        ' InsertAssemblies sets False in that case.
        SubmittalDrawingGenerated = True

    End Sub


    ''' <summary>
    ''' Changing the package type clears the chosen flow. Set_cmbFlow refills the list during
    ''' Page_PreRender.
    ''' </summary>
    Private Sub optPackageType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPackageType.SelectedIndexChanged

        'Clear flow selection
        cbm_FlowValue = ""
        lstSystemFlow.SelectedValue = ""
        lstSystemFlow.Items.Clear()

        Dim objPricing As New clsPricingDetailCollection

        'Clear Pricing Information
        grdPricing.DataSource = objPricing
        grdPricing.DataBind()

        grdBOM.DataSource = objPricing
        grdBOM.DataBind()

        'Set the selection flag to false
        ValidSelection = False

    End Sub

    Private Sub lstPanelMount_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstPanelMount.SelectedIndexChanged
        cbm_PanelLocation = Me.lstPanelMount.SelectedValue

        'Set the selection flag to false
        ValidSelection = False

    End Sub

    Private Sub lstVoltage_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVoltage.SelectedIndexChanged
        ' Keeps the first three characters, so the selected value must be at least three
        ' characters long or Substring throws.
        cbm_Voltage = Me.lstVoltage.SelectedValue.Substring(0, 3)

        'Set the selection flag to false
        ValidSelection = False


    End Sub

    Private Sub lstSystemFlow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystemFlow.SelectedIndexChanged
        Dim objPricing As New clsPricingDetailCollection

        'Clear Pricing Information
        grdPricing.DataSource = objPricing
        grdPricing.DataBind()

        grdBOM.DataSource = objPricing
        grdBOM.DataBind()

        'Set the selection flag to false
        ValidSelection = False

    End Sub

    Private Sub lstSystemPressure_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSystemPressure.SelectedIndexChanged
        Dim objPricing As New clsPricingDetailCollection

        'Clear Pricing Information
        grdPricing.DataSource = objPricing
        grdPricing.DataBind()

        grdBOM.DataSource = objPricing
        grdBOM.DataBind()

        'Set the selection flag to false
        ValidSelection = False

    End Sub

    ''' <summary>
    ''' Adds a label and checkbox for each optional controller feature of the package type. It also
    ''' stores the standard features in ctlControllerStandardOptions. For types other than 1–3 no
    ''' query string is set.
    ''' </summary>
    Private Sub SetControllerOptions(ByVal mPackageType As Integer)
        Dim j As Integer
        Dim optionTxt As String, OptionIDNumberText As String
        Dim OptionNumberText As String
        Dim objMAXSubmittalUtil As New MAXutilities
        Dim blockPlaceHolder As System.Web.UI.WebControls.PlaceHolder
        Dim mDS As New DataSet("tmpDataSet")
        Dim mDSX As New DataSet("tmpDataSetStdOpt")
        Dim oDT As New DataTable("tmpDataTable")
        Dim oDTX As New DataTable("tmpDataTableStdOpt")
        Dim objChkBox As System.Web.UI.WebControls.CheckBox
        Dim objLabel As System.Web.UI.WebControls.Label
        Dim strControllerStandardOptions As String
        Dim mSQLcmd As String, mSQLcmdStdOpt As String
        Dim toolTipImage As System.Web.UI.WebControls.ImageButton
        Dim itemControl As System.Web.UI.Control
        Dim intDataCount As Integer
        Dim i As Integer

        'Get placeholder control in web page
        blockPlaceHolder = CType(Me.FindControl("ControllerOptionsPlaceHolder"), System.Web.UI.WebControls.PlaceHolder)

        'Get the optional and standard options based on the packaged Selection
        Select Case mPackageType
            Case 1
                ' LIKE with a trailing % matches every IDNumber that starts with the given prefix.
                mSQLcmd = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPT_SB3%'"
                mSQLcmdStdOpt = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPTSTD_SB3%'"

            Case 2
                mSQLcmd = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPT_DB3%'"
                mSQLcmdStdOpt = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPTSTD_DB3%'"

            Case 3
                mSQLcmd = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPT_TB3%'"
                mSQLcmdStdOpt = "SELECT * FROM tblPricing WHERE IDNumber Like 'PNL_TOR_OPTSTD_TB3%'"

        End Select

        'Get dataset of qualifying options
        mDS = objMAXSubmittalUtil.GetDataSet(mSQLcmd)
        oDT = mDS.Tables(0)

        'Now set any standard features
        mDSX = objMAXSubmittalUtil.GetDataSet(mSQLcmdStdOpt)
        oDTX = mDSX.Tables(0)

        'Get the number of standard options
        For j = 0 To oDTX.Rows.Count - 1

            ' Descriptions are joined as "A;B;". The trailing ";" is removed later, before the
            ' list is stored.
            strControllerStandardOptions += oDTX.Rows(j).Item("Description") & ";"

        Next

        'Get the number of optional features and create a tooltip
        intDataCount = oDT.Rows.Count
        ' The block, including the standard-options tooltip, is built only when at least one
        ' optional row exists.
        If intDataCount > 0 Then
            toolTipImage = New System.Web.UI.WebControls.ImageButton
            itemControl = New LiteralControl("Standard Features - ")

            toolTipImage.ImageUrl = "~/img/button_questionmark.png"
            toolTipImage.ID = "ControllerStandardOptionsToolTip"
            ' Drops the trailing ";" from the standard-options list. This needs at least one
            ' standard-option row, because the string stays Nothing when there are none.
            Me.ctlControllerStandardOptions.StandardOptions = strControllerStandardOptions.Remove(strControllerStandardOptions.Length - 1, 1)
            toolTipImage.ImageAlign = System.Web.UI.WebControls.ImageAlign.AbsMiddle
            ' OpenMenu is called in the browser when the pointer moves over the tooltip image.
            toolTipImage.Attributes.Add("onmouseover", "OpenMenu(this)")

            blockPlaceHolder.Controls.Add(itemControl)
            blockPlaceHolder.Controls.Add(toolTipImage)
            blockPlaceHolder.Controls.Add(New LiteralControl("<br>"))
            blockPlaceHolder.Controls.Add(New LiteralControl("<br>"))

            'Loop through each option
            For i = 0 To intDataCount - 1

                'Validate data content
                OptionIDNumberText = objMAXSubmittalUtil.Validate(oDT.Rows(i).Item("IDNumber"), "Text")

                'Get the option number
                OptionNumberText = OptionIDNumberText.Substring(OptionIDNumberText.LastIndexOf("_") + 4)

                optionTxt = objMAXSubmittalUtil.Validate(oDT.Rows(i).Item("Description"), "Text")
                objLabel = New System.Web.UI.WebControls.Label
                objLabel.ID = OptionIDNumberText & "_Label"
                ' OptionNumberText is everything after the last "_" and the three characters that
                ' follow it; for an IDNumber of PNL_TOR_OPT_SB312 it is "12". It must be numeric
                ' or CInt throws. Numbers below 10 get three spaces and larger ones one space, so
                ' the checkbox text lines up.
                If CInt(OptionNumberText) < 10 Then
                    objLabel.Text = "Option " & OptionNumberText & ":&nbsp;&nbsp;&nbsp;"
                Else
                    objLabel.Text = "Option " & OptionNumberText & ":&nbsp;"

                End If
                'Create new checkbox control
                objChkBox = New System.Web.UI.WebControls.CheckBox
                ' The checkbox ID is the row's IDNumber. It stays the same from one request to the
                ' next, so the posted checked state goes back to the same box. It is also the
                ' value InsertAssemblies joins into ControllerOptionIDs.
                objChkBox.ID = OptionIDNumberText
                objChkBox.Text = optionTxt

                blockPlaceHolder.Controls.Add(objLabel)
                blockPlaceHolder.Controls.Add(objChkBox)
                blockPlaceHolder.Controls.Add(New LiteralControl("<br>"))

            Next
        End If
    End Sub

    ''' <summary>
    ''' ItemIndex counts only item and alternating rows, so adding 1 numbers them from 1. Header and
    ''' footer rows are skipped, as are rows without an lblItem label.
    ''' </summary>
    Private Sub grdBOM_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles grdBOM.ItemDataBound
        Dim mlLabel As System.Web.UI.WebControls.Label

        If ((e.Item.ItemType = System.Web.UI.WebControls.ListItemType.AlternatingItem Or e.Item.ItemType = System.Web.UI.WebControls.ListItemType.Item)) Then
            mlLabel = CType(e.Item.FindControl("lblItem"), System.Web.UI.WebControls.Label)
            If Not mlLabel Is Nothing Then
                'Add line number
                mlLabel.Text = (e.Item.ItemIndex + 1).ToString
            End If
        End If
    End Sub

    Private Sub CreateShopDrawings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateShopDrawings.Click
        'Create shop drawings
        Call InsertShopDrawings()
        ' Set even when the selection was "CF". The shop drawing links still need ValidSelection
        ' as well.
        ShopDrawingsGenerated = True
    End Sub


End Class
