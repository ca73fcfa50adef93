' Event handlers for the bellow-sizing form: Load fills the pick lists, lays out the form for the
' run mode, copies any quote item into its boxes, pushes _CurrentBellow into the controls and runs
' one calculation. Most input handlers call CalculateBellow only while _ProgramRunning is True,
' and code that writes many controls at once clears that flag first so each write does not start
' its own recalculation. btnOpen and btnOK move the bellow's property string to and from an
' encrypted file, or store it on modMain.CurrentQuoteItem through SQLDataAccessLayer. Project,
' guide and thermal values are also copied into ATTR before the preview and submittal drawings are
' refreshed.
Option Strict Off
Option Explicit On

Imports BrinoTec.DataAccessLayer
Imports BrinoTec.BusinessLogicLayer

Partial Public Class frmBellow
	Inherits System.Windows.Forms.Form

#Region "Class Properties"

	''' <summary>
	''' Wraps _CurrentBellow, the bellow these handlers rebuild on open, write notes and thermal
	''' results into, and save. Setting it after Load does not refresh the controls; here only Load
	''' and btnOpen call UpdateControls.
	''' </summary>
	Public Property CurrentBellow As Bellow
		Get
			CurrentBellow = _CurrentBellow
		End Get
		Set(ByVal Value As Bellow)
			_CurrentBellow = Value
		End Set
	End Property

	''' <summary>
	''' Wraps _CurrentQuoteID. No handler here reads it; btnOK takes the quote id from
	''' modMain.CurrentQuote.
	''' </summary>
	Public Property CurrentQuoteID As Integer
		Get
			CurrentQuoteID = _CurrentQuoteID
		End Get
		Set(ByVal Value As Integer)
			_CurrentQuoteID = Value
		End Set
	End Property

#End Region

#Region "Form Events"

	''' <summary>
	''' Activated fires each time the form regains focus, so mFadeIn limits the fade to the first
	''' activation after Load; clearing it and setting mFadeOut keeps later activations from fading
	''' again.
	''' </summary>
	Private Sub frmBellow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

		'**********************************************************************************
		'FADE AND APPEAR IF NEEDED
		'----------------------------------------------------------------------------------
		If mFadeIn Then
			Dim sFader As New Utilities
			sFader.FormFadeIn(Me, 10, 2, 1.0#) : mFadeIn = False : mFadeOut = True
		End If
		'----------------------------------------------------------------------------------


	End Sub

	''' <summary>
	''' The order matters: _ProgramRunning goes False first so filling lists and controls does not
	''' recalculate through the change handlers, and the single CalculateBellow at the end runs once
	''' every control holds its starting value.
	''' </summary>
	Private Sub frmBellow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		'**********************************************************************************
		'FADE AND APPEAR IF NEEDED
		'----------------------------------------------------------------------------------
		mFadeIn = True
		_ProgramRunning = False
		'----------------------------------------------------------------------------------

		ReadImageContainer_Prieview()
		' The image and table reads run before the lists are filled and before UpdateControls, so
		' they are loaded before the first CalculateBellow.
		ReadImageContainer_Misc()
		ReadBellowInformation()
		ReadFlangeInformation()

		ReadLugInformation()

		ReadPipeGuidesInformation()

		' Pipe sizes are added as text in ascending order; adding items does not change the
		' selection, so SelectedIndexChanged is not raised here.
		Me.cmbPipeSize.Items.Add("1.5")
		Me.cmbPipeSize.Items.Add("2")
		Me.cmbPipeSize.Items.Add("2.5")
		Me.cmbPipeSize.Items.Add("3")
		Me.cmbPipeSize.Items.Add("4")
		Me.cmbPipeSize.Items.Add("5")
		Me.cmbPipeSize.Items.Add("6")

		Me.cmbPipeSize.Items.Add("8")
		Me.cmbPipeSize.Items.Add("10")
		Me.cmbPipeSize.Items.Add("12")
		Me.cmbPipeSize.Items.Add("14")
		Me.cmbPipeSize.Items.Add("16")
		Me.cmbPipeSize.Items.Add("18")
		Me.cmbPipeSize.Items.Add("20")
		Me.cmbPipeSize.Items.Add("24")
		Me.cmbPipeSize.Items.Add("30")
		Me.cmbPipeSize.Items.Add("36")
		Me.cmbPipeSize.Items.Add("42")
		Me.cmbPipeSize.Items.Add("48")

		' The empty first entry lets the bellows material list show no choice.
		Me.cmbBellowMaterial.Items.Add("")
		Me.cmbBellowMaterial.Items.Add("Stainless Steel 304")
		Me.cmbBellowMaterial.Items.Add("Stainless Steel 304L")
		Me.cmbBellowMaterial.Items.Add("Stainless Steel 316")
		Me.cmbBellowMaterial.Items.Add("Stainless Steel 316L")
		Me.cmbBellowMaterial.Items.Add("Stainless Steel 321")
		Me.cmbBellowMaterial.Items.Add("Monel 400")
		Me.cmbBellowMaterial.Items.Add("Inconel 625")
		Me.cmbBellowMaterial.Items.Add("Titanium Grade 1")
		' VB strings have no escape sequences, so the backslash is stored and displayed as a
		' literal character.
		Me.cmbBellowMaterial.Items.Add("Titanium Grade 2\7")
		Me.cmbBellowMaterial.Items.Add("Titanium Grade 3")

		' Starts the controls in the state that chkCalcVisible_CheckedChanged applies when that
		' box is cleared.
		SetControlStatus(False)

		' Internal mode shows the calculation, equal-gap, BOM and shop-order controls. Any other
		' mode hides them, forces the submittal preview, moves grpFittingType up into
		' grpDesignParamenters' place and widens it.
		If modMain.RunMode = Globals.ApplicationMode.Internal Then
			Me.chkCalcVisible.Visible = True
			Me.chkEqualGaps.Visible = True
			Me.grpBOM.Visible = True
			Me.optPreviewShopOrder.Visible = True
		Else
			Me.chkCalcVisible.Visible = False
			Me.chkEqualGaps.Visible = False
			Me.grpBOM.Visible = False
			Me.optPreviewShopOrder.Visible = False
			' If this radio was not already checked, the change raises
			' optPreviewSubmittal_CheckedChanged, which redraws the submittal during Load.
			Me.optPreviewSubmittal.Checked = True

			Me.grpFittingType.Top = Me.grpDesignParamenters.Top
			' The width makes grpFittingType end where grpUserInfo ends; for example grpUserInfo
			' at Left 500 and Width 200 with grpFittingType at Left 20 gives 500 + 200 - 20 = 680.
			Me.grpFittingType.Width = Me.grpUserInfo.Left + Me.grpUserInfo.Width - grpFittingType.Left
			Me.grpOptions.Top = 100
		End If

		' Three cases: no quote item means standalone use, so the quote panel is hidden and Cancel
		' reads Exit. QID and QItemID both 0 means a new item, and its boxes keep their designer
		' values. Anything else is an existing item, and its values are copied in.
		If modMain.CurrentQuoteItem Is Nothing = True Then
			Me.grpQuotationItem.Visible = False
			Me.btnCancel.Text = "Exit"
			' In standalone mode the flag is already True when UpdateControls runs below, so
			' change handlers it raises may recalculate.
			_ProgramRunning = True
		Else
			If modMain.CurrentQuoteItem.QID = 0 And modMain.CurrentQuoteItem.QItemID = 0 Then
			Else
				Me.txtItem.Text = modMain.CurrentQuoteItem.Item
				Me.txtProductDesc.Text = modMain.CurrentQuoteItem.ProductData
				' Option Strict Off lets the numeric Quantity, Price and Weight be assigned to
				' Text with an implicit conversion.
				Me.txtQuantity.Text = modMain.CurrentQuoteItem.Quantity
				Me.txtPrice.Text = modMain.CurrentQuoteItem.Price
				Me.txtWeight.Text = modMain.CurrentQuoteItem.Weight
			End If
		End If

		' UpdateControls reads whatever _CurrentBellow holds when the form loads, normally the
		' value set through CurrentBellow beforehand.
		UpdateControls(_CurrentBellow)
		_ProgramRunning = True
		CalculateBellow()

	End Sub

	Private Sub frmBellow_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint


	End Sub

#End Region

#Region "Button/ListBox Events"

	''' <summary>
	''' Reads the whole file, decrypts it into a property string and rebuilds _CurrentBellow from
	''' it, replacing the bellow the form held.
	''' </summary>
	Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click

		Dim Utils As New Utilities

		With Me.OpenFileDialog1
			.Filter = "SelneNo XJ Sizer File|*.ebj"
			.InitialDirectory = Application.ExecutablePath

			' Cancel keeps the last FileName, so only OK opens a file.
			If .ShowDialog() = DialogResult.OK Then
				Dim sFilestream As IO.FileStream = New IO.FileStream(.FileName, IO.FileMode.Open)
				' VB array bounds are inclusive, so Length - 1 gives exactly Length bytes; a
				' 120-byte file gives indices 0 to 119, and an empty file gives an upper bound of
				' -1 and an empty array.
				Dim sFilecontent(CInt(sFilestream.Length - 1)) As Byte
				sFilestream.Read(sFilecontent, 0, CInt(sFilestream.Length))
				' Uses modMain.FileEncriptingOffset, the same offset btnOK passes to
				' EncriptString, so saved files read back with the same properties.
				Dim sProperties As String = Utils.DecriptString(sFilecontent, modMain.FileEncriptingOffset)
				sFilestream.Close()

				_CurrentBellow = New Bellow(New Properties(sProperties))

				' The flag is off while UpdateControls writes every control, then one
				' CalculateBellow runs on the loaded values.
				_ProgramRunning = False
				UpdateControls(_CurrentBellow)
				_ProgramRunning = True
				CalculateBellow()
			End If
		End With

	End Sub

	''' <summary>
	''' CalculateBellow and UpdateProperties run first so ProductProperties.PropertyCollection
	''' reflects the current inputs before either save path reads it.
	''' </summary>
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

		Dim SQLDataLayer As New SQLDataAccessLayer(modMain.DBConnectionMode)
		Dim Utils As New Utilities

		CalculateBellow()
		_CurrentBellow.UpdateProperties()

		If modMain.CurrentQuoteItem Is Nothing = True Then
			With Me.SaveFileDialog1
				.Filter = "SelneNo XJ Sizer File|*.ebj"
				.InitialDirectory = Application.ExecutablePath
				' An existing file is truncated and overwritten. Otherwise CreateNew makes it, and
				' it throws if the file appears in the meantime. Cancel writes nothing.
				If .ShowDialog() = DialogResult.OK Then
					Dim FileInfo As New IO.FileInfo(.FileName)
					Dim FileStream As IO.FileStream
					If FileInfo.Exists Then
						FileStream = New IO.FileStream(.FileName, IO.FileMode.Truncate)
					Else
						FileStream = New IO.FileStream(.FileName, IO.FileMode.CreateNew)
					End If
					Dim strData As String = _CurrentBellow.ProductProperties.PropertyCollection
					' The whole encrypted array is written, so the file length equals the array
					' length that btnOpen later reads back.
					Dim byteData() As Byte = Utils.EncriptString(_CurrentBellow.ProductProperties.PropertyCollection, modMain.FileEncriptingOffset)
					FileStream.Write(byteData, 0, byteData.GetLength(0))
					FileStream.Close()
				End If
			End With
		Else
			'-----------------------------------------------------------------------------
			'HERE WE SAVE THE QUOTE ITEM
			'-----------------------------------------------------------------------------
			modMain.CurrentQuoteItem.ProductData = GetProductDescription(_CurrentBellow)
			' ProductData and ProductProperties are set on the shared quote item before the
			' numeric check below, so they stay changed on it even when that check returns early.
			modMain.CurrentQuoteItem.ProductProperties = _CurrentBellow.ProductProperties.PropertyCollection
			' CInt and CSng throw on empty or non-numeric text, so the quantity, price and weight
			' boxes must hold numbers before the item is stored.
			If Not (IsNumeric(Me.txtQuantity.Text) And IsNumeric(Me.txtPrice.Text) And IsNumeric(Me.txtWeight.Text)) Then
				' Chr(10) is a line feed; the message is appended, so each failed click adds
				' another copy. The form stays open so the values can be corrected.
				lblValidation.Text &= "* Invalid Quantity, Price or Weight Value." & Chr(10)
				SetPreviewImage()
				Exit Sub
			End If
			' IsNumeric accepts decimals, and CInt rounds half to even: a quantity of "2.5" is
			' stored as 2 and "3.5" as 4.
			modMain.CurrentQuoteItem.Quantity = CInt(Me.txtQuantity.Text)
			modMain.CurrentQuoteItem.Price = CSng(Me.txtPrice.Text)
			modMain.CurrentQuoteItem.Weight = CSng(Me.txtWeight.Text)

			' With both ids at 0 a new row is created under modMain.CurrentQuote.QuoteID from the
			' values just copied; otherwise the existing row is updated from CurrentQuoteItem.
			If modMain.CurrentQuoteItem.QID = 0 And modMain.CurrentQuoteItem.QItemID = 0 Then
				Dim newQuoteItem As New BusinessLogicLayer.QuoteItem(0, modMain.CurrentQuote.QuoteID, 0, modMain.CurrentQuoteItem.ProductData, modMain.CurrentQuoteItem.ProductProperties, modMain.CurrentQuoteItem.Quantity, modMain.CurrentQuoteItem.Price, modMain.CurrentQuoteItem.Weight)
				Dim ID As Integer = SQLDataLayer.CreateNewQuoteItem(newQuoteItem)
			Else
				Call SQLDataLayer.UpdateQuoteItem(modMain.CurrentQuoteItem)
			End If

			' The caller that showed this form modally sees OK and knows the quote item was saved.
			DialogResult = Windows.Forms.DialogResult.OK
			Me.Close()
		End If

	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

		' Clearing the flag stops the guarded handlers from recalculating if controls change while
		' the form closes.
		_ProgramRunning = False

		DialogResult = Windows.Forms.DialogResult.Cancel

		Me.Close()

	End Sub

	Private Sub chkCalcVisible_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCalcVisible.CheckedChanged

		' Applies the control status for the checkbox's new state, then recalculates once the form
		' is running.
		SetControlStatus(Me.chkCalcVisible.Checked)
		If _ProgramRunning = True Then CalculateBellow()

	End Sub

	Private Sub chkEqualGaps_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEqualGaps.CheckedChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	''' <summary>
	''' Lugs and limit rods exclude each other: checking one clears the other, and clearing one
	''' leaves the other unchanged. Setting Checked from code does not raise Click, so the other
	''' box's handler does not also run.
	''' </summary>
	Private Sub chkOPT_LUGS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOPT_LUGS.Click

		If chkOPT_LUGS.Checked Then
			chkOPT_LIMIT.Checked = Not chkOPT_LUGS.Checked
		End If
		CalculateBellow()

	End Sub

	Private Sub chkOPT_LIMIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOPT_LIMIT.Click

		If chkOPT_LIMIT.Checked Then
			chkOPT_LUGS.Checked = Not chkOPT_LIMIT.Checked
		End If
		CalculateBellow()

	End Sub

	Private Sub chkLiner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLiner.Click

		CalculateBellow()

	End Sub

	''' <summary>
	''' Uses CheckedChanged rather than Click, so the flow velocity fields also follow a value set
	''' from code by UpdateControls, while recalculation stays in the Click handler.
	''' </summary>
	Private Sub chkLiner_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLiner.CheckedChanged

		txtFlowVelocity.Visible = Me.chkLiner.Checked
		lblFlowVelocityPrefix.Visible = Me.chkLiner.Checked
		lblFlowVelocitySuffix.Visible = Me.chkLiner.Checked

	End Sub

	Private Sub chkShroud_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShroud.Click

		CalculateBellow()

	End Sub

	Private Sub chkFlotFlange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFlotFlange.Click

		CalculateBellow()

	End Sub

	Private Sub chkCenterPipeRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCenterPipeRun.Click

		' The choice is stored in ATTR before CalculateBellow runs, so the recalculation sees the
		' new value.
		ATTR.Guide_BellowMiddleLocation = chkCenterPipeRun.Checked
		CalculateBellow()

	End Sub

	''' <summary>
	''' Fitting handlers for end 1: SetSelectedFittingType1 records the clicked radio, and the
	''' recalculation runs only once the form is running and the radio is checked.
	''' </summary>
	Private Sub optFF150_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFF150_1.Click

		Call SetSelectedFittingType1(optFF150_1)
		If _ProgramRunning = True Then
			If optFF150_1.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optRF150_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRF150_1.Click

		Call SetSelectedFittingType1(optRF150_1)
		If _ProgramRunning = True Then
			If optRF150_1.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optRF300_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRF300_1.Click

		Call SetSelectedFittingType1(optRF300_1)
		If _ProgramRunning = True Then
			If optRF300_1.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optWELD40_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWELD40_1.Click

		Call SetSelectedFittingType1(optWELD40_1)
		If _ProgramRunning = True Then
			If optWELD40_1.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optNONE00_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNONE00_1.Click

		Call SetSelectedFittingType1(optNONE00_1)
		If _ProgramRunning = True Then
			If optNONE00_1.Checked = True Then CalculateBellow()
		End If

	End Sub

	''' <summary>
	''' Same pattern for end 2 through SetSelectedFittingType2.
	''' </summary>
	Private Sub optFF150_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFF150_2.Click

		Call SetSelectedFittingType2(optFF150_2)
		If _ProgramRunning = True Then
			If optFF150_2.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optRF150_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRF150_2.Click

		Call SetSelectedFittingType2(optRF150_2)
		If _ProgramRunning = True Then
			If optRF150_2.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optRF300_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRF300_2.Click

		Call SetSelectedFittingType2(optRF300_2)
		If _ProgramRunning = True Then
			If optRF300_2.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optWELD40_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optWELD40_2.Click

		Call SetSelectedFittingType2(optWELD40_2)
		If _ProgramRunning = True Then
			If optWELD40_2.Checked = True Then CalculateBellow()
		End If

	End Sub

	Private Sub optNONE00_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNONE00_2.Click

		Call SetSelectedFittingType2(optNONE00_2)
		If _ProgramRunning = True Then
			If optNONE00_2.Checked = True Then CalculateBellow()
		End If

	End Sub

	''' <summary>
	''' Shows the free-text box only while Other is chosen. This handler recalculates without
	''' checking _ProgramRunning, so it also runs while controls are being filled.
	''' </summary>
	Private Sub optMatOTHER_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMatOTHER.CheckedChanged

		Select Case optMatOTHER.Checked
			Case True : txtMatOTHER.Visible = True
			Case False : txtMatOTHER.Visible = False
		End Select
		CalculateBellow()

	End Sub

	''' <summary>
	''' Switching between radios in a group raises CheckedChanged on both the radio being cleared
	''' and the one being checked, so each user change here calculates twice.
	''' </summary>
	Private Sub optMatCS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMatCS.CheckedChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub optMat316SS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMat316SS.CheckedChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub optMat304SS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMat304SS.CheckedChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	''' <summary>
	''' Shows the fitting free-text box only while its Other radio is checked.
	''' </summary>
	Private Sub optOTHER0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optOTHER0.CheckedChanged
		Select Case Me.optOTHER0.Checked
			Case True : txtFitOther.Visible = True
			Case False : txtFitOther.Visible = False
		End Select
		If _ProgramRunning = True Then CalculateBellow()
	End Sub

	Private Sub optBelOTHER_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBelOTHER.CheckedChanged

		Select Case optBelOTHER.Checked
			Case True : txtBelOTHER.Visible = True
			Case False : txtBelOTHER.Visible = False
		End Select
		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

#End Region

#Region "Text Box Validation"

	''' <summary>
	''' TextChanged fires per keystroke, so typing 150 calculates three times, with 1, 15 and 150.
	''' </summary>
	Private Sub txtFlowVelocity_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFlowVelocity.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtCompression_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCompression.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtTotalLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotalLength.TextChanged
		' A disabled box only recalculates when its Enabled state allows it, so text written into
		' it while disabled starts no calculation.
		If (_ProgramRunning = True And txtTotalLength.Enabled = True) Then
			CalculateBellow()
		End If
	End Sub

	Private Sub txtConvolutions_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConvolutions.TextChanged

		If (_ProgramRunning = True And txtConvolutions.Enabled = True) Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtCollarThickness_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCollarThickness.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtCollarLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCollarLength.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtWorkingPressure_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWorkingPressure.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtAxialExtension_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAxialExtension.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtGap_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGap1.TextChanged

		If (_ProgramRunning = True And txtGap1.Enabled = True) Then

		End If

	End Sub

	Private Sub txtMatOTHER_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMatOTHER.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtBelOTHER_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBelOTHER.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtCustomNotes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCustomNotes.TextChanged

		' Notes go straight onto _CurrentBellow without a recalculation or flag check, so this
		' also runs during UpdateControls and needs _CurrentBellow to be set.
		_CurrentBellow.CustomNotes = txtCustomNotes.Text
		GetProductDescription(_CurrentBellow)

	End Sub

	Private Sub txtPitch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPitch.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtLateral_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLateral.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtAngular_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAngular.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtMaterialThickness_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMaterialThickness.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtPlies_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPlies.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtBellowOD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBellowOD.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtBellowID_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBellowID.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	Private Sub txtTemperature_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTemperature.TextChanged

		If _ProgramRunning = True Then
			CalculateBellow()
		End If

	End Sub

	''' <summary>
	''' Both combo boxes recalculate on a new selection once the form is running.
	''' </summary>
	Private Sub cmbPipeSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPipeSize.SelectedIndexChanged
		If _ProgramRunning = True Then
			CalculateBellow()
		End If
	End Sub

	Private Sub cmbBellowMaterial_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBellowMaterial.SelectedIndexChanged
		If _ProgramRunning = True Then
			CalculateBellow()
		End If
	End Sub

#End Region

#Region "Print Events"

	Private Sub lnkPrintResults_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPrintResults.LinkClicked

		' The document type is set first so PrintDrawing runs with the results document selected.
		CurrentDocumentType = Globals.DocumentType.EJMAResaults
		Call PrintDrawing()

	End Sub

#End Region

#Region "Expand Group Events"

	''' <summary>
	''' Each expand button passes its own group and button to cmdExpandGroup; only the direction and
	''' the two sizes differ between groups.
	''' </summary>
	Private Sub btnSelectFittingType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFittingType.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpFittingType, Me.btnSelectFittingType, Globals.Direction.dirSOUTH, 40, 200)

	End Sub

	Private Sub btnExpandDesignParam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandDesignParam.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpDesignParamenters, Me.btnExpandDesignParam, Globals.Direction.dirSOUTH, 40, 640)

	End Sub

	Private Sub btnExpendOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpendOptions.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpOptions, Me.btnExpendOptions, Globals.Direction.dirSOUTH, 40, 280)

	End Sub

	Private Sub btnExpendMaterialProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpendMaterialProp.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpMaterialProperties, Me.btnExpendMaterialProp, Globals.Direction.dirNORTH, 40, 360)

	End Sub

	Private Sub btnExpandBOM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandBOM.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpBOM, Me.btnExpandBOM, Globals.Direction.dirSOUTH, 40, 355)
		' The preview is refreshed after the BOM group changes size.
		SetPreviewImage()

	End Sub

	Private Sub btnExpendEJMACalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpendEJMACalc.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpEJMA, Me.btnExpendEJMACalc, Globals.Direction.dirNORTH, 40, 280)

	End Sub

	Private Sub btnExpendQuoteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpendQuoteItem.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpQuotationItem, Me.btnExpendQuoteItem, Globals.Direction.dirSOUTH, 40, 250)

	End Sub

	Private Sub btnExpendSubmittal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpendSubmittal.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpSubmittal, Me.btnExpendSubmittal, Globals.Direction.dirWEST, 40, 330)
		' The submittal drawing is redrawn only when it is the preview being shown.
		If optPreviewSubmittal.Checked Then
			UpdateSubmittalDrawing()
		End If

	End Sub

	Private Sub btnExpandUserInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandUserInfo.Click

		Dim MyUtility As New Utilities
		Call MyUtility.cmdExpandGroup(Me.grpUserInfo, Me.btnExpandUserInfo, Globals.Direction.dirSOUTH, 40, 165)

		' Checked after cmdExpandGroup returns: when the button reads Click to Expand, the project
		' fields are copied into ATTR and the submittal is redrawn once, not on every keystroke.
		If Me.btnExpandUserInfo.Text = "Click to Expand" Then
			ATTR.Project_Name = Me.txtProjectName.Text
			ATTR.Project_CustomerName = Me.txtCustomer.Text
			ATTR.Project_Engineer = Me.txtEngineer.Text
			ATTR.Project_PO = Me.txtPO.Text
			UpdateSubmittalDrawing()
		End If

	End Sub

#End Region

#Region "Thermo Expansion Events"

	Private Sub btnThermoExp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnThermoExp.Click

		' The thermal form is seeded with the bellow's stored pipe run, material and temperature
		' ids so it reopens on the last choices.
		Dim tempForm As New frmPipeGrowth2
		tempForm.PIPErun = _CurrentBellow.Thermo_PipeRun
		tempForm.PIPEmat = _CurrentBellow.Thermo_PipeMat
		tempForm.MINrecno = _CurrentBellow.Thermo_MinTempID
		tempForm.MAXrecno = _CurrentBellow.Thermo_MaxTempID

		tempForm.Left = Me.Left + btnThermoExp.Left + btnThermoExp.Width + 20
		' Places the dialog right of the button and centred on it vertically; with Me.Top 100,
		' parent Top 50, button Top 30 and a height of 400 it gets 100 + 50 + 30 - 200 = -20.
		tempForm.Top = Me.Top + btnThermoExp.Parent.Top + btnThermoExp.Top - (tempForm.Height / 2)
		tempForm.ShowDialog(Me)

		' Only OK applies results. Writing the two movement boxes raises their TextChanged
		' handlers, which recalculate before the thermal values below are stored.
		If tempForm.DialogResult = Windows.Forms.DialogResult.OK Then

			Me.txtAxialExtension.Text = tempForm.AxialExtension
			Me.txtCompression.Text = tempForm.AxialCompression

			' The same results are stored on the bellow and mirrored into ATTR for the drawings,
			' then the preview and submittal are refreshed.
			_CurrentBellow.Thermo_PipeRun = CInt(tempForm.PIPErun)
			_CurrentBellow.Thermo_PipeMat = tempForm.PIPEmat
			_CurrentBellow.Thermo_MinTempID = tempForm.MINrecno
			_CurrentBellow.Thermo_MaxTempID = tempForm.MAXrecno
			_CurrentBellow.Thermo_MinTemp = tempForm.MinTemp
			_CurrentBellow.Thermo_MaxTemp = tempForm.MaxTemp
			_CurrentBellow.Thermo_Expansion = tempForm.ThermoExpansion

			ATTR.PipeGrowthPipeRun = tempForm.PIPErun
			ATTR.PipeGrowthPipeMat = tempForm.PIPEmat
			ATTR.PipeGrowthMinTempID = tempForm.MINrecno
			ATTR.PipeGrowthMaxTempID = tempForm.MAXrecno
			ATTR.PipeGrowthMinTempTxt = tempForm.MinTemp
			ATTR.PipeGrowthMaxTempTxt = tempForm.MaxTemp
			ATTR.PipeGrowthThermoExp = tempForm.ThermoExpansion

			SetPreviewImage()
			UpdateSubmittalDrawing()

		End If
		' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
		' after its values have been read.
		tempForm.Dispose()

	End Sub

#End Region

#Region "Drawing Events"

	''' <summary>
	''' Clicking the submittal picture opens the shop order preview.
	''' </summary>
	Private Sub picSubmittalPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picSubmittalPreview.Click

		Call ShopOrderPreview()

	End Sub

	Private Sub btnCAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCAD.Click

		With Me.SaveFileDialog1
			.Filter = "Drawing Exchange File|*.dxf"
			.InitialDirectory = Application.ExecutablePath

			If .ShowDialog() = DialogResult.OK Then
				' GenerateCAD gets a Graphics from a bitmap of DocumentImageSize along with the
				' chosen file name; Cancel writes nothing.
				Dim bmp As New Bitmap(DocumentImageSize.Width, DocumentImageSize.Height)
				Dim G As Graphics = Graphics.FromImage(bmp)
				_CurrentBellow.GenerateCAD(G, .FileName)
			End If
		End With

	End Sub

#End Region

#Region "Terminology Events"

	''' <summary>
	''' Each terminology link passes its own link label to DisplayTerminologyForm.
	''' </summary>
	Private Sub lnkTieRods_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTieRods.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkTieRods)

	End Sub

	Private Sub lnkLimitRods_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLimitRods.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkLimitRods)

	End Sub

	Private Sub lnkLiner_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLiner.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkLiner)

	End Sub

	Private Sub lnkShroud_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkShroud.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkShroud)

	End Sub

	Private Sub lnkVanstoneFlange_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkVanstoneFlange.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkVanstoneFlange)

	End Sub

	Private Sub lnkConvolution_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkConvolution.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkConvolution)

	End Sub

	Private Sub lnkAxialExtension_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAxialExtension.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkAxialExtension)

	End Sub

	Private Sub lnkAxialCompression_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAxialCompression.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkAxialCompression)

	End Sub

	Private Sub lnkLateralMovement_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLateralMovement.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkLateralMovement)

	End Sub

	Private Sub lnkAngularRotation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAngularRotation.LinkClicked

		Dim MyUtility As New Utilities
		MyUtility.DisplayTerminologyForm(Me.lnkAngularRotation)

	End Sub

#End Region

#Region "Preview Status Switcher"

	''' <summary>
	''' CheckedChanged also fires on the radio being cleared, so the Checked test makes only the
	''' newly chosen preview redraw.
	''' </summary>
	Private Sub optPreviewShopOrder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPreviewShopOrder.CheckedChanged

		If Me.optPreviewShopOrder.Checked Then
			UpdateShopDrawing()
		End If

	End Sub

	Private Sub optPreviewSubmittal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPreviewSubmittal.CheckedChanged

		If Me.optPreviewSubmittal.Checked Then
			UpdateSubmittalDrawing()
		End If

	End Sub

#End Region

End Class
