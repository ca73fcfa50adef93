<%@ Control Language="C#" AutoEventWireup="false" Inherits="MAXsubmittal.Page1" %>
<%@ Register TagPrefix="uc" TagName="ControllerStandardOptions" Src="ControllerStandardOptions.ascx" %>
<%@ Register TagPrefix="uc" TagName="WaitDialog" Src="WaitDialog.ascx" %>
<table>
<tr><td>Project name</td><td><asp:TextBox ID="txtProjectName" runat="server" /></td></tr>
<tr><td>Project tag</td><td><asp:TextBox ID="txtProjectTag" runat="server" /></td></tr>
<tr><td>Customer</td><td><asp:TextBox ID="txtCustomerName" runat="server" /></td></tr>
<tr><td>Package type</td><td><asp:RadioButtonList ID="optPackageType" runat="server" AutoPostBack="true" RepeatDirection="Horizontal">
  <asp:ListItem Value="1">Simplex</asp:ListItem><asp:ListItem Value="2" Selected="True">Duplex</asp:ListItem><asp:ListItem Value="3">Triplex</asp:ListItem>
</asp:RadioButtonList></td></tr>
<tr><td>Pump model</td><td><asp:DropDownList ID="lspPumpModel" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>System flow</td><td><asp:DropDownList ID="lstSystemFlow" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>System pressure</td><td><asp:DropDownList ID="lstSystemPressure" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Suction pressure (psig)</td><td><asp:TextBox ID="txtSuctionPressure" runat="server" Text="0" /></td></tr>
<tr><td>Voltage</td><td><asp:DropDownList ID="lstVoltage" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Panel side</td><td><asp:DropDownList ID="lstPanelMount" runat="server" AutoPostBack="true" /></td></tr>
<tr><td>Header caps</td><td><asp:DropDownList ID="lstHeaderCapLocation" runat="server" /></td></tr>
<tr><td>Motor enclosure</td><td><asp:RadioButtonList ID="optMotorEnclosure" runat="server" RepeatDirection="Horizontal">
  <asp:ListItem Selected="True">ODP</asp:ListItem><asp:ListItem>TEFC</asp:ListItem>
</asp:RadioButtonList></td></tr>
<tr><td></td><td><asp:CheckBox ID="chkPremEff" runat="server" Text="Premium efficiency motors" /></td></tr>
<tr><td><asp:Label ID="lblPumpOptions" runat="server" Text="Pump options" /></td><td><asp:CheckBox ID="chkFlowSwitch" runat="server" Text="Flow switch" /></td></tr>
<tr><td><asp:Label ID="lblP1Desc" runat="server" Text="Lead pump" /></td><td><asp:Label ID="lblP1Series" runat="server" /></td></tr>
<tr><td><asp:Label ID="lblP2Desc" runat="server" Text="Lag pump" /></td><td><asp:Label ID="lblP2Series" runat="server" /></td></tr>
<tr><td><asp:Label ID="lblP3Desc" runat="server" Text="Lag pump 2" /></td><td><asp:Label ID="lblP3Series" runat="server" /></td></tr>
<tr><td>Controller options</td><td><asp:PlaceHolder ID="ControllerOptionsPlaceHolder" runat="server" /><uc:ControllerStandardOptions ID="ctlControllerStandardOptions" runat="server" /></td></tr>
<tr><td></td><td><asp:Button ID="CreateSubmittal" runat="server" Text="Create Submittal" /> <asp:Button ID="CreateShopDrawings" runat="server" Text="Create Shop Drawings" /></td></tr>
</table>
<uc:WaitDialog ID="ctlWaitDialog" runat="server" />
<asp:PlaceHolder ID="imgPlaceHolder" runat="server" />
<br /><asp:PlaceHolder ID="ShopDrawingsPlaceHolder" runat="server" />
<asp:DataGrid ID="grdPricing" runat="server" AutoGenerateColumns="false" CssClass="JRsmN">
  <Columns>
    <asp:BoundColumn DataField="IDNumber" HeaderText="Item" /><asp:BoundColumn DataField="PartNumber" HeaderText="Part number" />
    <asp:BoundColumn DataField="Description" HeaderText="Description" /><asp:BoundColumn DataField="ListPrice" HeaderText="List price" DataFormatString="{0:0.00}" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="grdBOM" runat="server" AutoGenerateColumns="false" CssClass="JRsmN">
  <Columns>
    <asp:TemplateColumn HeaderText="#"><ItemTemplate><asp:Label ID="lblItem" runat="server" /></ItemTemplate></asp:TemplateColumn>
    <asp:BoundColumn DataField="PartNumber" HeaderText="Part number" /><asp:BoundColumn DataField="PartDesc" HeaderText="Description" />
    <asp:BoundColumn DataField="PartQty" HeaderText="Qty" />
  </Columns>
</asp:DataGrid>
<asp:DataGrid ID="grdpanelOptions" runat="server" />
