Option Strict Off
Option Explicit On

Partial Public Class Page1

    '''<summary>
    '''lstSystemFlow control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstSystemFlow As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lstSystemPressure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstSystemPressure As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lspPumpModel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lspPumpModel As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''optPackageType control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents optPackageType As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''lblP1Desc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblP1Desc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblP1Series control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblP1Series As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblP2Desc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblP2Desc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblP2Series control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblP2Series As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblP3Desc control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblP3Desc As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''lblP3Series control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblP3Series As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''CreateSubmittal control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CreateSubmittal As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''imgPlaceHolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents imgPlaceHolder As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''txtSuctionPressure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSuctionPressure As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''btnPreviewImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnPreviewImage As Global.System.Web.UI.WebControls.ImageButton

    '''<summary>
    '''txtProjectName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtProjectName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''txtCustomerName control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtCustomerName As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''lstVoltage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstVoltage As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtProjectTag control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtProjectTag As Global.System.Web.UI.WebControls.TextBox

    '''<summary>
    '''optMotorEnclosure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents optMotorEnclosure As Global.System.Web.UI.WebControls.RadioButtonList

    '''<summary>
    '''ctlWaitDialog control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctlWaitDialog As Global.MAXsubmittal.WaitDialog

    '''<summary>
    '''lstPanelMount control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstPanelMount As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''lstHeaderCapLocation control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lstHeaderCapLocation As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ControllerOptionsPlaceHolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ControllerOptionsPlaceHolder As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''ShopDrawingsPlaceHolder control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ShopDrawingsPlaceHolder As Global.System.Web.UI.WebControls.PlaceHolder

    '''<summary>
    '''grdpanelOptions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grdpanelOptions As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''grdBOM control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grdBOM As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''grdPricing control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents grdPricing As Global.System.Web.UI.WebControls.DataGrid

    '''<summary>
    '''CreateShopDrawings control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents CreateShopDrawings As Global.System.Web.UI.WebControls.Button

    '''<summary>
    '''ctlControllerStandardOptions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ctlControllerStandardOptions As Global.MAXsubmittal.ControllerStandardOptions

    '''<summary>
    '''chkFlowSwitch control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkFlowSwitch As Global.System.Web.UI.WebControls.CheckBox

    '''<summary>
    '''lblPumpOptions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblPumpOptions As Global.System.Web.UI.WebControls.Label

    '''<summary>
    '''chkPremEff control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkPremEff As Global.System.Web.UI.WebControls.CheckBox
End Class
